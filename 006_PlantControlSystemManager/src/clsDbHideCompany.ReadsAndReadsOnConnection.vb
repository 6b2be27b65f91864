' Reads rows of the HideCompany table from SQL Server into the typed clsDsHideCompany,
' clsDtHideCompany and clsDrHideCompany objects. Each method builds the same SELECT list. Filters
' arrive as SqlParameter objects. The name of each one, with '@' removed, becomes a column in an
' AND-joined WHERE clause, and its value is passed as a query parameter rather than pasted into
' the SQL text. GetRecordLike opens its own connection. Every other method runs on a connection
' the caller owns and does not close it. Failures other than a thread abort come back as an
' ApplicationException that keeps the original exception as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbHideCompany

#Region "GetRecord methods"

#Region "Return DataSet methods"

    ''' <summary>
    ''' Function to get entire records in dataset that match parameters.
    ''' If no parameters specified, returns all records.
    ''' </summary>
    ''' <param name="aspParams">Parameters as SqlParameter() array</param>
    ''' <returns>clsDsHideCompany</returns>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsHideCompany
        ' Returns every row that passes all the given filters, as a new dataset. A String value is
        ' compared with LIKE and any other value with "=". For example, ("@fldHideCompanyName",
        ' "North%") plus ("@fldHideCompanyActive", True) produces "... WHERE [fldHideCompanyName]
        ' LIKE @fldHideCompanyName AND [fldHideCompanyActive] = @fldHideCompanyActive". That query
        ' returns active rows whose name starts with "North".
        Try

            ' Starts as the bare SELECT and gains a WHERE clause only when at least one parameter
            ' is supplied.
            Dim strSql As String
            ' Holds one condition per parameter, in the order the arguments were passed.
            Dim arlClauses As New List(Of String)

            ' Sql to retrieve records
            strSql = "SELECT " & _
                     "[fldHideCompanyID]" & _
                     ", [fldHideCompanyCode]" & _
                     ", [fldHideCompanyName]" & _
                     ", [fldHideCompanyAddress]" & _
                     ", [fldHideCompanyCity]" & _
                     ", [fldHideCompanyState]" & _
                     ", [fldHideCompanyPostcode]" & _
                     ", [fldHideCompanyTel]" & _
                     ", [fldHideCompanyFax]" & _
                     ", [fldHideCompanyEmail]" & _
                     ", [fldHideCompanyWeb]" & _
                     ", [fldHideCompanyABN]" & _
                     ", [fldHideCompanyContact1]" & _
                     ", [fldHideCompanyContact2]" & _
                     ", [fldHideCompanyActive]" & _
                     ", [fldHideCompanyWeight1Min]" & _
                     ", [fldHideCompanyWeight1Price]" & _
                     ", [fldHideCompanyWeight2Min]" & _
                     ", [fldHideCompanyWeight2Max]" & _
                     ", [fldHideCompanyWeight2Price]" & _
                     ", [fldHideCompanyWeight3Min]" & _
                     ", [fldHideCompanyWeight3Max]" & _
                     ", [fldHideCompanyWeight3Price]" & _
                     ", [fldHideCompanyWeight4Min]" & _
                     ", [fldHideCompanyWeight4Max]" & _
                     ", [fldHideCompanyWeight4Price]" & _
                     ", [fldHideCompanyWeight5Min]" & _
                     ", [fldHideCompanyWeight5Max]" & _
                     ", [fldHideCompanyWeight5Price]" & _
                     ", [fldHideCompanyWeight6Min]" & _
                     ", [fldHideCompanyWeight6Max]" & _
                     ", [fldHideCompanyWeight6Price]" & _
                     ", [fldHideCompanyWeight7Min]" & _
                     ", [fldHideCompanyWeight7Max]" & _
                     ", [fldHideCompanyWeight7Price]" & _
                     ", [fldHideCompanyWeight8Min]" & _
                     ", [fldHideCompanyWeight8Max]" & _
                     ", [fldHideCompanyWeight8Price]" & _
                     ", [fldHideCompanyWeight9Min]" & _
                     ", [fldHideCompanyWeight9Max]" & _
                     ", [fldHideCompanyWeight9Price]" & _
                     ", [fldHideCompanyWeight10Min]" & _
                     ", [fldHideCompanyWeight10Price]" & _
                     " FROM [HideCompany]"

            ' Add parameters
            For Each sp As SqlParameter In aspParams

                ' Check has name
                If Not sp.ParameterName.StartsWith("@") Then
                    ' The parameter name does two jobs: it is the placeholder in the SQL and, once
                    ' '@' is removed, the column name. A name such as "fldHideCompanyCode" is
                    ' therefore refused before any SQL is built. The throw sits inside the Try, so
                    ' the general Catch below rewraps it.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        sp.ParameterName)
                End If

                ' Add to WHERE
                If TypeOf sp.Value Is String Then
                    ' Trim("@"c) strips '@' from both ends, so "@fldHideCompanyCode" becomes the
                    ' column "[fldHideCompanyCode]". The name is not checked against the selected
                    ' columns, so an unknown name only fails when the server runs the query. With
                    ' LIKE, the caller's value supplies any '%' or '_' wildcards. A value without
                    ' them behaves as an exact match.
                    arlClauses.Add("[" & sp.ParameterName.Trim("@"c) & _
                                   "] LIKE " & sp.ParameterName)
                Else
                    ' Any value whose runtime type is not String takes this branch, including
                    ' Nothing and DBNull. A DBNull value therefore produces "column = NULL", which
                    ' under SQL Server's default ANSI_NULLS setting matches no row.
                    arlClauses.Add("[" & sp.ParameterName.Trim("@"c) & _
                                   "] = " & sp.ParameterName)
                End If
            Next
            ' Calling with no parameters gives an empty ParamArray. No WHERE is added, so the
            ' whole table is returned.
            If arlClauses.Count > 0 Then
                ' Every condition must hold. Join with " AND " offers no way to express OR between
                ' filters.
                strSql &= " WHERE " & Join(arlClauses.ToArray, " AND ")
            End If

            ' Return populated dataset
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' This is the only method that opens its own connection, using
                ' Connection.PcsConnectionString. The Using block disposes it even when Fill
                ' throws.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' The limit is in seconds. A query running longer raises a SqlException, which
                    ' the general Catch rewraps.
                    scCommand.CommandTimeout = 30
                    ' The same objects whose names built the WHERE clause are attached here, so
                    ' each placeholder binds to its value. ADO.NET lets a SqlParameter belong to
                    ' only one command's collection at a time, so each call needs its own
                    ' parameter objects.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaSqlDataAdapter As New SqlDataAdapter(scCommand)
                        ' Assigning to the function name sets the return value. The dataset must
                        ' exist before Fill so that the returned object is the one that gets
                        ' populated.
                        GetRecordLike = New clsDsHideCompany
                        ' Rows go into the dataset table named "HideCompany", which Fill adds if
                        ' the dataset lacks one. An empty result gives a table with zero rows, not
                        ' Nothing.
                        sdaSqlDataAdapter.Fill(GetRecordLike, "HideCompany")
                    End Using
                End Using
                ' Fill leaves a connection it did not open itself still open, so it is closed
                ' here. Disposal at End Using would also close it.
                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException

            ' Passes the abort on unchanged, so it is not disguised as an ApplicationException.
            ' The runtime re-raises a ThreadAbortException at the end of any catch block anyway.
            Throw

        Catch exp As Exception
            ' Everything else is wrapped: the '@' name check, SQL errors, timeouts and connection
            ' failures. The original message is appended, and the original exception is kept as
            ' InnerException for its stack trace.
            Throw New ApplicationException("clsDbHideCompany.GetRecord: Error retrieving data from table " & _
                """HideCompany"": " & exp.Message, exp)
        End Try

    End Function

#End Region

#Region "Return DataRow methods"

    ''' <summary>
    ''' Function to return first row if exists or
    ''' nothing if not.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <returns>clsDrHideCompany</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrHideCompany
        ' Returns one row of the table with no filter, or Nothing if the table is empty. The SQL
        ' has no ORDER BY, so SQL Server does not guarantee which row comes first. Repeated calls
        ' may return different rows.
        Try

            ' Holds the SQL text. This overload never adds a WHERE clause.
            Dim strSql As String             ' SQL Statement to execute

            ' Sql to retrieve records
            strSql = "SELECT " & _
                     "[fldHideCompanyID]" & _
                     ", [fldHideCompanyCode]" & _
                     ", [fldHideCompanyName]" & _
                     ", [fldHideCompanyAddress]" & _
                     ", [fldHideCompanyCity]" & _
                     ", [fldHideCompanyState]" & _
                     ", [fldHideCompanyPostcode]" & _
                     ", [fldHideCompanyTel]" & _
                     ", [fldHideCompanyFax]" & _
                     ", [fldHideCompanyEmail]" & _
                     ", [fldHideCompanyWeb]" & _
                     ", [fldHideCompanyABN]" & _
                     ", [fldHideCompanyContact1]" & _
                     ", [fldHideCompanyContact2]" & _
                     ", [fldHideCompanyActive]" & _
                     ", [fldHideCompanyWeight1Min]" & _
                     ", [fldHideCompanyWeight1Price]" & _
                     ", [fldHideCompanyWeight2Min]" & _
                     ", [fldHideCompanyWeight2Max]" & _
                     ", [fldHideCompanyWeight2Price]" & _
                     ", [fldHideCompanyWeight3Min]" & _
                     ", [fldHideCompanyWeight3Max]" & _
                     ", [fldHideCompanyWeight3Price]" & _
                     ", [fldHideCompanyWeight4Min]" & _
                     ", [fldHideCompanyWeight4Max]" & _
                     ", [fldHideCompanyWeight4Price]" & _
                     ", [fldHideCompanyWeight5Min]" & _
                     ", [fldHideCompanyWeight5Max]" & _
                     ", [fldHideCompanyWeight5Price]" & _
                     ", [fldHideCompanyWeight6Min]" & _
                     ", [fldHideCompanyWeight6Max]" & _
                     ", [fldHideCompanyWeight6Price]" & _
                     ", [fldHideCompanyWeight7Min]" & _
                     ", [fldHideCompanyWeight7Max]" & _
                     ", [fldHideCompanyWeight7Price]" & _
                     ", [fldHideCompanyWeight8Min]" & _
                     ", [fldHideCompanyWeight8Max]" & _
                     ", [fldHideCompanyWeight8Price]" & _
                     ", [fldHideCompanyWeight9Min]" & _
                     ", [fldHideCompanyWeight9Max]" & _
                     ", [fldHideCompanyWeight9Price]" & _
                     ", [fldHideCompanyWeight10Min]" & _
                     ", [fldHideCompanyWeight10Price]" & _
                     " FROM [HideCompany]"

            ' NB: Using connection parameter
            Using scCommand As New SqlCommand(strSql, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Create dataadapter
                Using sdaSqlDataAdapter As New SqlDataAdapter(scCommand)

                    ' Return populated dataset
                    Using dt As New clsDtHideCompany

                        ' Fill and return datatable
                        sdaSqlDataAdapter.Fill(dt)
                        ' SqlDataAdapter.Fill opens a closed connection and closes it again
                        ' afterwards, but leaves an open connection open. The caller's connection
                        ' therefore ends in the state it started in. Only the first row is used.
                        ' Any others are dropped with the table.
                        If dt.Rows.Count > 0 Then
                            ' The cast works only because clsDtHideCompany creates its rows as
                            ' clsDrHideCompany. Any other row type would raise
                            ' InvalidCastException, which the Catch below rewraps. The returned
                            ' row still belongs to its table.
                            GetDataRow = CType(dt.Rows(0), clsDrHideCompany)
                        Else
                            ' Callers must test for Nothing before reading columns, because an
                            ' empty result is not an error.
                            GetDataRow = Nothing
                        End If
                    End Using
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException

            ' A thread abort is rethrown as-is, as in the other methods.
            Throw

        Catch exp As Exception
            ' Wraps any failure with the method name and table name, keeping the original as the
            ' inner exception.
            Throw New ApplicationException("clsDbHideCompany.GetDataRow: Error retrieving data from table " & _
                """HideCompany"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Function to return first matching row if exists or
    ''' nothing if not.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="aspParams">SqlParameter() parameters that data to return is to match</param>
    ''' <returns>clsDrHideCompany</returns>
    ''' <remarks>Different to other procedures in that returns first row to satisfy fields, not just primary key</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter) As clsDrHideCompany
        ' Returns the first row where every named column equals its parameter value, or Nothing.
        ' Unlike GetDataRowLike, strings are compared with "=" as well, so a '%' in a value is
        ' matched literally. For example, ("@fldHideCompanyCode", "A1") gives "... WHERE
        ' [fldHideCompanyCode] = @fldHideCompanyCode". The SQL has no ORDER BY, so when several
        ' rows match, the server decides which one comes first.
        Try

            ' Receives the SELECT and then any WHERE clause built from aspParams.
            Dim strSql As String             ' SQL Statement to execute
            ' Collects "[column] = @column" conditions, one for each parameter.
            Dim arlClauses As New List(Of String)

            ' Sql to retrieve records
            strSql = "SELECT " & _
                     "[fldHideCompanyID]" & _
                     ", [fldHideCompanyCode]" & _
                     ", [fldHideCompanyName]" & _
                     ", [fldHideCompanyAddress]" & _
                     ", [fldHideCompanyCity]" & _
                     ", [fldHideCompanyState]" & _
                     ", [fldHideCompanyPostcode]" & _
                     ", [fldHideCompanyTel]" & _
                     ", [fldHideCompanyFax]" & _
                     ", [fldHideCompanyEmail]" & _
                     ", [fldHideCompanyWeb]" & _
                     ", [fldHideCompanyABN]" & _
                     ", [fldHideCompanyContact1]" & _
                     ", [fldHideCompanyContact2]" & _
                     ", [fldHideCompanyActive]" & _
                     ", [fldHideCompanyWeight1Min]" & _
                     ", [fldHideCompanyWeight1Price]" & _
                     ", [fldHideCompanyWeight2Min]" & _
                     ", [fldHideCompanyWeight2Max]" & _
                     ", [fldHideCompanyWeight2Price]" & _
                     ", [fldHideCompanyWeight3Min]" & _
                     ", [fldHideCompanyWeight3Max]" & _
                     ", [fldHideCompanyWeight3Price]" & _
                     ", [fldHideCompanyWeight4Min]" & _
                     ", [fldHideCompanyWeight4Max]" & _
                     ", [fldHideCompanyWeight4Price]" & _
                     ", [fldHideCompanyWeight5Min]" & _
                     ", [fldHideCompanyWeight5Max]" & _
                     ", [fldHideCompanyWeight5Price]" & _
                     ", [fldHideCompanyWeight6Min]" & _
                     ", [fldHideCompanyWeight6Max]" & _
                     ", [fldHideCompanyWeight6Price]" & _
                     ", [fldHideCompanyWeight7Min]" & _
                     ", [fldHideCompanyWeight7Max]" & _
                     ", [fldHideCompanyWeight7Price]" & _
                     ", [fldHideCompanyWeight8Min]" & _
                     ", [fldHideCompanyWeight8Max]" & _
                     ", [fldHideCompanyWeight8Price]" & _
                     ", [fldHideCompanyWeight9Min]" & _
                     ", [fldHideCompanyWeight9Max]" & _
                     ", [fldHideCompanyWeight9Price]" & _
                     ", [fldHideCompanyWeight10Min]" & _
                     ", [fldHideCompanyWeight10Price]" & _
                     " FROM [HideCompany]"

            ' Add parameters
            For Each sp As SqlParameter In aspParams

                ' Check has name
                If Not sp.ParameterName.StartsWith("@") Then
                    ' A name must start with '@' because it doubles as the SQL placeholder. The
                    ' column name is derived from it by trimming.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        sp.ParameterName)
                End If

                ' Add to WHERE
                arlClauses.Add("[" & sp.ParameterName.Trim("@"c) & _
                                "] = " & sp.ParameterName)
            Next
            ' With no parameters, this overload acts like GetDataRow(scConnection) and returns an
            ' arbitrary first row of the whole table.
            If arlClauses.Count > 0 Then
                ' All conditions are ANDed, so adding a parameter can only narrow the match.
                strSql &= " WHERE " & Join(arlClauses.ToArray, " AND ")
            End If

            ' NB: Using connection parameter
            Using scCommand As New SqlCommand(strSql, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Create dataadapter
                Using sdaSqlDataAdapter As New SqlDataAdapter(scCommand)

                    ' Return populated dataset
                    Using dt As New clsDtHideCompany

                        ' Fill and return datatable
                        sdaSqlDataAdapter.Fill(dt)
                        ' Zero matching rows gives Nothing. One or more rows gives the first row
                        ' returned.
                        If dt.Rows.Count > 0 Then
                            ' Relies on clsDtHideCompany creating clsDrHideCompany rows, as in the
                            ' overload above.
                            GetDataRow = CType(dt.Rows(0), clsDrHideCompany)
                        Else
                            ' A missing match is reported as Nothing, not as an exception.
                            GetDataRow = Nothing
                        End If

                    End Using
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException

            ' A thread abort is not wrapped.
            Throw

        Catch exp As Exception
            ' The wrapped error also covers a bad parameter name, because that throw happens
            ' inside the Try.
            Throw New ApplicationException("clsDbHideCompany.GetDataRow: Error retrieving data from table " & _
                """HideCompany"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Function to return first matching row if exists or
    ''' nothing if not.
    ''' NB: Use "%" as wildcard in parameter values.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="aspParams">SqlParameter() parameters that data to return is to match</param>
    ''' <returns>clsDrHideCompany</returns>
    ''' <remarks>Different to other procedures in that returns first row to satisfy fields, not just primary key</remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter) As clsDrHideCompany
        ' Returns the first matching row, or Nothing. String values are compared with LIKE, so '%'
        ' and '_' act as wildcards. Non-string values use "=". For example,
        ' ("@fldHideCompanyCity", "Port%") with ("@fldHideCompanyActive", True) returns some
        ' active row whose city starts with "Port". Which one comes first is not defined, because
        ' there is no ORDER BY.
        Try

            ' Holds the SELECT, plus a WHERE clause when parameters are given.
            Dim strSql As String             ' SQL Statement to execute
            ' Collects one LIKE or "=" condition per parameter.
            Dim arlClauses As New List(Of String)

            ' Sql to retrieve records
            strSql = "SELECT " & _
                     "[fldHideCompanyID]" & _
                     ", [fldHideCompanyCode]" & _
                     ", [fldHideCompanyName]" & _
                     ", [fldHideCompanyAddress]" & _
                     ", [fldHideCompanyCity]" & _
                     ", [fldHideCompanyState]" & _
                     ", [fldHideCompanyPostcode]" & _
                     ", [fldHideCompanyTel]" & _
                     ", [fldHideCompanyFax]" & _
                     ", [fldHideCompanyEmail]" & _
                     ", [fldHideCompanyWeb]" & _
                     ", [fldHideCompanyABN]" & _
                     ", [fldHideCompanyContact1]" & _
                     ", [fldHideCompanyContact2]" & _
                     ", [fldHideCompanyActive]" & _
                     ", [fldHideCompanyWeight1Min]" & _
                     ", [fldHideCompanyWeight1Price]" & _
                     ", [fldHideCompanyWeight2Min]" & _
                     ", [fldHideCompanyWeight2Max]" & _
                     ", [fldHideCompanyWeight2Price]" & _
                     ", [fldHideCompanyWeight3Min]" & _
                     ", [fldHideCompanyWeight3Max]" & _
                     ", [fldHideCompanyWeight3Price]" & _
                     ", [fldHideCompanyWeight4Min]" & _
                     ", [fldHideCompanyWeight4Max]" & _
                     ", [fldHideCompanyWeight4Price]" & _
                     ", [fldHideCompanyWeight5Min]" & _
                     ", [fldHideCompanyWeight5Max]" & _
                     ", [fldHideCompanyWeight5Price]" & _
                     ", [fldHideCompanyWeight6Min]" & _
                     ", [fldHideCompanyWeight6Max]" & _
                     ", [fldHideCompanyWeight6Price]" & _
                     ", [fldHideCompanyWeight7Min]" & _
                     ", [fldHideCompanyWeight7Max]" & _
                     ", [fldHideCompanyWeight7Price]" & _
                     ", [fldHideCompanyWeight8Min]" & _
                     ", [fldHideCompanyWeight8Max]" & _
                     ", [fldHideCompanyWeight8Price]" & _
                     ", [fldHideCompanyWeight9Min]" & _
                     ", [fldHideCompanyWeight9Max]" & _
                     ", [fldHideCompanyWeight9Price]" & _
                     ", [fldHideCompanyWeight10Min]" & _
                     ", [fldHideCompanyWeight10Price]" & _
                     " FROM [HideCompany]"

            ' Add parameters
            For Each sp As SqlParameter In aspParams

                ' Check has name
                If Not sp.ParameterName.StartsWith("@") Then
                    ' Rejects names without '@'. The rewrap in the general Catch still names the
                    ' table.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        sp.ParameterName)
                End If

                ' Add to WHERE
                If TypeOf sp.Value Is String Then
                    ' The choice depends on the runtime type of sp.Value, not on the parameter's
                    ' SqlDbType. A parameter declared as NVarChar whose value is Nothing or DBNull
                    ' still gets "=".
                    arlClauses.Add("[" & sp.ParameterName.Trim("@"c) & _
                                   "] LIKE " & sp.ParameterName)
                Else
                    ' Numbers, Booleans, dates and null values are compared exactly.
                    arlClauses.Add("[" & sp.ParameterName.Trim("@"c) & _
                                   "] = " & sp.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE clause, and the first row of the whole table is
            ' returned.
            If arlClauses.Count > 0 Then
                ' Mixed LIKE and "=" conditions are joined with AND, so a row must pass every one.
                strSql &= " WHERE " & Join(arlClauses.ToArray, " AND ")
            End If

            ' NB: Using connection parameter
            Using scCommand As New SqlCommand(strSql, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Create dataadapter
                Using sdaSqlDataAdapter As New SqlDataAdapter(scCommand)

                    ' Return populated dataset
                    Using dt As New clsDtHideCompany

                        ' Fill and return datatable
                        sdaSqlDataAdapter.Fill(dt)
                        ' The first of possibly many matches is returned. The rest are discarded.
                        If dt.Rows.Count > 0 Then
                            ' The cast depends on clsDtHideCompany producing clsDrHideCompany
                            ' rows.
                            GetDataRowLike = CType(dt.Rows(0), clsDrHideCompany)
                        Else
                            ' Nothing means no row passed all the conditions.
                            GetDataRowLike = Nothing
                        End If

                    End Using
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException

            ' A thread abort is passed through unchanged.
            Throw

        Catch exp As Exception
            ' Any other error is wrapped, with the original kept as the inner exception.
            Throw New ApplicationException("clsDbHideCompany.GetDataRow: Error retrieving data from table " & _
                """HideCompany"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Function to return row matching primary key if exists or
    ''' nothing if not.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="lngfldHideCompanyID">Long</param>
    ''' <returns>clsDrHideCompany</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
            ByVal lngfldHideCompanyID As Long) As clsDrHideCompany
        ' Looks up a single row by fldHideCompanyID, returning Nothing when no row has that ID.
        ' The key travels as a parameter and the WHERE clause is fixed, so no name check is
        ' needed. A call with a Long second argument resolves to this overload rather than the
        ' ParamArray one.
        Try

            ' Holds a SELECT whose WHERE clause always tests fldHideCompanyID. Its placeholder is
            ' filled by AddWithValue, which infers bigint from a Long.
            Dim strSql As String             ' SQL Statement to execute

            ' Sql to retrieve records
            strSql = "SELECT " & _
                     "[fldHideCompanyID]" & _
                     ", [fldHideCompanyCode]" & _
                     ", [fldHideCompanyName]" & _
                     ", [fldHideCompanyAddress]" & _
                     ", [fldHideCompanyCity]" & _
                     ", [fldHideCompanyState]" & _
                     ", [fldHideCompanyPostcode]" & _
                     ", [fldHideCompanyTel]" & _
                     ", [fldHideCompanyFax]" & _
                     ", [fldHideCompanyEmail]" & _
                     ", [fldHideCompanyWeb]" & _
                     ", [fldHideCompanyABN]" & _
                     ", [fldHideCompanyContact1]" & _
                     ", [fldHideCompanyContact2]" & _
                     ", [fldHideCompanyActive]" & _
                     ", [fldHideCompanyWeight1Min]" & _
                     ", [fldHideCompanyWeight1Price]" & _
                     ", [fldHideCompanyWeight2Min]" & _
                     ", [fldHideCompanyWeight2Max]" & _
                     ", [fldHideCompanyWeight2Price]" & _
                     ", [fldHideCompanyWeight3Min]" & _
                     ", [fldHideCompanyWeight3Max]" & _
                     ", [fldHideCompanyWeight3Price]" & _
                     ", [fldHideCompanyWeight4Min]" & _
                     ", [fldHideCompanyWeight4Max]" & _
                     ", [fldHideCompanyWeight4Price]" & _
                     ", [fldHideCompanyWeight5Min]" & _
                     ", [fldHideCompanyWeight5Max]" & _
                     ", [fldHideCompanyWeight5Price]" & _
                     ", [fldHideCompanyWeight6Min]" & _
                     ", [fldHideCompanyWeight6Max]" & _
                     ", [fldHideCompanyWeight6Price]" & _
                     ", [fldHideCompanyWeight7Min]" & _
                     ", [fldHideCompanyWeight7Max]" & _
                     ", [fldHideCompanyWeight7Price]" & _
                     ", [fldHideCompanyWeight8Min]" & _
                     ", [fldHideCompanyWeight8Max]" & _
                     ", [fldHideCompanyWeight8Price]" & _
                     ", [fldHideCompanyWeight9Min]" & _
                     ", [fldHideCompanyWeight9Max]" & _
                     ", [fldHideCompanyWeight9Price]" & _
                     ", [fldHideCompanyWeight10Min]" & _
                     ", [fldHideCompanyWeight10Price]" & _
                     " FROM [HideCompany]" & _
                     " WHERE [fldHideCompanyID] = @fldHideCompanyID"

            ' NB: Using connection parameter
            Using scCommand As New SqlCommand(strSql, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)

                ' Create dataadapter
                Using sdaSqlDataAdapter As New SqlDataAdapter(scCommand)

                    ' Return populated dataset
                    Using dt As New clsDtHideCompany

                        ' Fill and return datatable
                        sdaSqlDataAdapter.Fill(dt)
                        ' Only the first row is read. An ID with no matching row gives zero rows
                        ' and takes the Else branch.
                        If dt.Rows.Count > 0 Then
                            ' The returned row stays attached to the table it was filled into.
                            GetDataRow = CType(dt.Rows(0), clsDrHideCompany)
                        Else
                            ' An unknown ID is not an error. Callers get Nothing and must check
                            ' for it.
                            GetDataRow = Nothing
                        End If

                    End Using
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException

            ' A thread abort is not wrapped.
            Throw

        Catch exp As Exception
            ' Connection, timeout and cast failures all come back as ApplicationException.
            Throw New ApplicationException("clsDbHideCompany.GetDataRow: Error retrieving data from table " & _
                """HideCompany"": " & exp.Message, exp)
        End Try
    End Function

#End Region

#Region "Return DataTable methods"

    ''' <summary>
    ''' Function to return entire table in datatable
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <returns>clsDtHideCompany</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As _
            clsDtHideCompany
        ' Returns every row of the table, unfiltered and in no guaranteed order, in a new
        ' clsDtHideCompany. The table is returned, not disposed, so the caller owns it.
        Try

            ' Holds a SELECT with no WHERE or ORDER BY clause.
            Dim strSql As String             ' SQL Statement to execute

            ' Sql to retrieve records
            strSql = "SELECT " & _
                     "[fldHideCompanyID]" & _
                     ", [fldHideCompanyCode]" & _
                     ", [fldHideCompanyName]" & _
                     ", [fldHideCompanyAddress]" & _
                     ", [fldHideCompanyCity]" & _
                     ", [fldHideCompanyState]" & _
                     ", [fldHideCompanyPostcode]" & _
                     ", [fldHideCompanyTel]" & _
                     ", [fldHideCompanyFax]" & _
                     ", [fldHideCompanyEmail]" & _
                     ", [fldHideCompanyWeb]" & _
                     ", [fldHideCompanyABN]" & _
                     ", [fldHideCompanyContact1]" & _
                     ", [fldHideCompanyContact2]" & _
                     ", [fldHideCompanyActive]" & _
                     ", [fldHideCompanyWeight1Min]" & _
                     ", [fldHideCompanyWeight1Price]" & _
                     ", [fldHideCompanyWeight2Min]" & _
                     ", [fldHideCompanyWeight2Max]" & _
                     ", [fldHideCompanyWeight2Price]" & _
                     ", [fldHideCompanyWeight3Min]" & _
                     ", [fldHideCompanyWeight3Max]" & _
                     ", [fldHideCompanyWeight3Price]" & _
                     ", [fldHideCompanyWeight4Min]" & _
                     ", [fldHideCompanyWeight4Max]" & _
                     ", [fldHideCompanyWeight4Price]" & _
                     ", [fldHideCompanyWeight5Min]" & _
                     ", [fldHideCompanyWeight5Max]" & _
                     ", [fldHideCompanyWeight5Price]" & _
                     ", [fldHideCompanyWeight6Min]" & _
                     ", [fldHideCompanyWeight6Max]" & _
                     ", [fldHideCompanyWeight6Price]" & _
                     ", [fldHideCompanyWeight7Min]" & _
                     ", [fldHideCompanyWeight7Max]" & _
                     ", [fldHideCompanyWeight7Price]" & _
                     ", [fldHideCompanyWeight8Min]" & _
                     ", [fldHideCompanyWeight8Max]" & _
                     ", [fldHideCompanyWeight8Price]" & _
                     ", [fldHideCompanyWeight9Min]" & _
                     ", [fldHideCompanyWeight9Max]" & _
                     ", [fldHideCompanyWeight9Price]" & _
                     ", [fldHideCompanyWeight10Min]" & _
                     ", [fldHideCompanyWeight10Price]" & _
                     " FROM [HideCompany]"

            ' NB: Using connection parameter
            Using scCommand As New SqlCommand(strSql, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Create dataadapter
                Using sdaSqlDataAdapter As New SqlDataAdapter(scCommand)

                    ' Return populated dataset
                    GetDataTable = New clsDtHideCompany
                    ' An empty table gives a clsDtHideCompany with zero rows, never Nothing. This
                    ' differs from the row-returning methods.
                    sdaSqlDataAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException

            ' A thread abort is passed through.
            Throw

        Catch exp As Exception
            ' Other failures are wrapped with the original as the inner exception.
            Throw New ApplicationException("clsDbHideCompany.GetDataTable: Error retrieving data from table " & _
                """HideCompany"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Function to return entire table in datatable
    ''' </summary>
    ''' <param name="strOrderBy">String containing valid SQL for ORDER BY clause</param>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <returns>clsDtHideCompany</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As _
            clsDtHideCompany
        ' Returns the whole table sorted by the caller's clause, for example "[fldHideCompanyName]
        ' DESC, fldHideCompanyCode". The clause is concatenated into the SQL text, because column
        ' names in ORDER BY cannot be sent as SqlParameter values. The SortListPattern check is
        ' the only guard on that text.
        Try

            ' Holds the SELECT plus the validated ORDER BY text.
            Dim strSql As String             ' SQL Statement to execute

            ' Check ORDER BY clause holds only column names, commas and sort directions
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                ' The pattern admits only column names, each with an optional ASC or DESC.
                ' "[fldHideCompanyName] DESC, fldHideCompanyCode" passes, while text with quotes,
                ' semicolons, dashes or parentheses is rejected. Nothing, the empty string and a
                ' whitespace-only string are rejected too, because the pattern needs at least one
                ' column name. This throw is itself caught and rewrapped by the general Catch
                ' below.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Sql to retrieve records
            strSql = "SELECT " & _
                     "[fldHideCompanyID]" & _
                     ", [fldHideCompanyCode]" & _
                     ", [fldHideCompanyName]" & _
                     ", [fldHideCompanyAddress]" & _
                     ", [fldHideCompanyCity]" & _
                     ", [fldHideCompanyState]" & _
                     ", [fldHideCompanyPostcode]" & _
                     ", [fldHideCompanyTel]" & _
                     ", [fldHideCompanyFax]" & _
                     ", [fldHideCompanyEmail]" & _
                     ", [fldHideCompanyWeb]" & _
                     ", [fldHideCompanyABN]" & _
                     ", [fldHideCompanyContact1]" & _
                     ", [fldHideCompanyContact2]" & _
                     ", [fldHideCompanyActive]" & _
                     ", [fldHideCompanyWeight1Min]" & _
                     ", [fldHideCompanyWeight1Price]" & _
                     ", [fldHideCompanyWeight2Min]" & _
                     ", [fldHideCompanyWeight2Max]" & _
                     ", [fldHideCompanyWeight2Price]" & _
                     ", [fldHideCompanyWeight3Min]" & _
                     ", [fldHideCompanyWeight3Max]" & _
                     ", [fldHideCompanyWeight3Price]" & _
                     ", [fldHideCompanyWeight4Min]" & _
                     ", [fldHideCompanyWeight4Max]" & _
                     ", [fldHideCompanyWeight4Price]" & _
                     ", [fldHideCompanyWeight5Min]" & _
                     ", [fldHideCompanyWeight5Max]" & _
                     ", [fldHideCompanyWeight5Price]" & _
                     ", [fldHideCompanyWeight6Min]" & _
                     ", [fldHideCompanyWeight6Max]" & _
                     ", [fldHideCompanyWeight6Price]" & _
                     ", [fldHideCompanyWeight7Min]" & _
                     ", [fldHideCompanyWeight7Max]" & _
                     ", [fldHideCompanyWeight7Price]" & _
                     ", [fldHideCompanyWeight8Min]" & _
                     ", [fldHideCompanyWeight8Max]" & _
                     ", [fldHideCompanyWeight8Price]" & _
                     ", [fldHideCompanyWeight9Min]" & _
                     ", [fldHideCompanyWeight9Max]" & _
                     ", [fldHideCompanyWeight9Price]" & _
                     ", [fldHideCompanyWeight10Min]" & _
                     ", [fldHideCompanyWeight10Price]" & _
                     " FROM [HideCompany]" & _
                     " ORDER BY " & strOrderBy

            ' NB: Using connection parameter
            Using scCommand As New SqlCommand(strSql, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Create dataadapter
                Using sdaSqlDataAdapter As New SqlDataAdapter(scCommand)

                    ' Return populated dataset
                    GetDataTableSort = New clsDtHideCompany
                    ' The table receives rows in the order the server sends them, so its row order
                    ' follows the ORDER BY clause.
                    sdaSqlDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException

            ' A thread abort is not wrapped.
            Throw

        Catch exp As Exception
            ' The wrap also covers the invalid-clause exception thrown above, so callers see the
            ' rejection text inside this message.
            Throw New ApplicationException("clsDbHideCompany.GetDataTable: Error retrieving data from table " & _
                """HideCompany"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Function to return table rows matching parameters in datatable
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="aspParams">SqlParameter() that data is to match</param>
    ''' <returns>clsDtHideCompany</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal _
            ParamArray aspParams() As SqlParameter) As clsDtHideCompany
        ' Returns all rows where every named column equals its parameter value, in no guaranteed
        ' order. Strings are compared with "=", so wildcards are literal. With no parameters it
        ' returns the whole table, like the single-argument overload.
        Try

            ' Holds the SELECT and any WHERE clause built from aspParams.
            Dim strSql As String             ' SQL Statement to execute
            ' Collects "[column] = @column" conditions.
            Dim arlClauses As New List(Of String)

            ' Sql to retrieve records
            strSql = "SELECT " & _
                     "[fldHideCompanyID]" & _
                     ", [fldHideCompanyCode]" & _
                     ", [fldHideCompanyName]" & _
                     ", [fldHideCompanyAddress]" & _
                     ", [fldHideCompanyCity]" & _
                     ", [fldHideCompanyState]" & _
                     ", [fldHideCompanyPostcode]" & _
                     ", [fldHideCompanyTel]" & _
                     ", [fldHideCompanyFax]" & _
                     ", [fldHideCompanyEmail]" & _
                     ", [fldHideCompanyWeb]" & _
                     ", [fldHideCompanyABN]" & _
                     ", [fldHideCompanyContact1]" & _
                     ", [fldHideCompanyContact2]" & _
                     ", [fldHideCompanyActive]" & _
                     ", [fldHideCompanyWeight1Min]" & _
                     ", [fldHideCompanyWeight1Price]" & _
                     ", [fldHideCompanyWeight2Min]" & _
                     ", [fldHideCompanyWeight2Max]" & _
                     ", [fldHideCompanyWeight2Price]" & _
                     ", [fldHideCompanyWeight3Min]" & _
                     ", [fldHideCompanyWeight3Max]" & _
                     ", [fldHideCompanyWeight3Price]" & _
                     ", [fldHideCompanyWeight4Min]" & _
                     ", [fldHideCompanyWeight4Max]" & _
                     ", [fldHideCompanyWeight4Price]" & _
                     ", [fldHideCompanyWeight5Min]" & _
                     ", [fldHideCompanyWeight5Max]" & _
                     ", [fldHideCompanyWeight5Price]" & _
                     ", [fldHideCompanyWeight6Min]" & _
                     ", [fldHideCompanyWeight6Max]" & _
                     ", [fldHideCompanyWeight6Price]" & _
                     ", [fldHideCompanyWeight7Min]" & _
                     ", [fldHideCompanyWeight7Max]" & _
                     ", [fldHideCompanyWeight7Price]" & _
                     ", [fldHideCompanyWeight8Min]" & _
                     ", [fldHideCompanyWeight8Max]" & _
                     ", [fldHideCompanyWeight8Price]" & _
                     ", [fldHideCompanyWeight9Min]" & _
                     ", [fldHideCompanyWeight9Max]" & _
                     ", [fldHideCompanyWeight9Price]" & _
                     ", [fldHideCompanyWeight10Min]" & _
                     ", [fldHideCompanyWeight10Price]" & _
                     " FROM [HideCompany]"

            ' Add parameters
            For Each sp As SqlParameter In aspParams

                ' Check has name
                If Not sp.ParameterName.StartsWith("@") Then
                    ' The '@' check is applied to every parameter before any SQL runs.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        sp.ParameterName)
                End If

                ' Add to WHERE
                arlClauses.Add("[" & sp.ParameterName.Trim("@"c) & _
                                "] = " & sp.ParameterName)
            Next
            ' No parameters means no WHERE clause, so the result is the full table.
            If arlClauses.Count > 0 Then
                ' All conditions must hold together.
                strSql &= " WHERE " & Join(arlClauses.ToArray, " AND ")
            End If

            ' NB: Using connection parameter
            Using scCommand As New SqlCommand(strSql, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Create dataadapter
                Using sdaSqlDataAdapter As New SqlDataAdapter(scCommand)

                    ' Return populated dataset
                    GetDataTable = New clsDtHideCompany
                    ' No matches gives an empty table, not Nothing.
                    sdaSqlDataAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException

            ' A thread abort is passed through.
            Throw

        Catch exp As Exception
            ' Other failures, including a bad parameter name, are wrapped.
            Throw New ApplicationException("clsDbHideCompany.GetDataTable: Error retrieving data from table " & _
                """HideCompany"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Function to return table rows matching parameters in datatable
    ''' </summary>
    ''' <param name="strOrderBy">String containing valid SQL for ORDER BY clause</param>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="aspParams">SqlParameter() that data is to match</param>
    ''' <returns>clsDtHideCompany</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal _
            ParamArray aspParams() As SqlParameter) As clsDtHideCompany
        ' Combines exact-match filtering with caller-chosen sorting. For example, strOrderBy
        ' "[fldHideCompanyName]" with ("@fldHideCompanyActive", True) gives "... WHERE
        ' [fldHideCompanyActive] = @fldHideCompanyActive ORDER BY [fldHideCompanyName]".
        Try

            ' Receives the SELECT, then the WHERE clause, then the ORDER BY clause, in that order.
            Dim strSql As String             ' SQL Statement to execute
            ' Collects one "=" condition per parameter.
            Dim arlClauses As New List(Of String)

            ' Sql to retrieve records
            strSql = "SELECT " & _
                     "[fldHideCompanyID]" & _
                     ", [fldHideCompanyCode]" & _
                     ", [fldHideCompanyName]" & _
                     ", [fldHideCompanyAddress]" & _
                     ", [fldHideCompanyCity]" & _
                     ", [fldHideCompanyState]" & _
                     ", [fldHideCompanyPostcode]" & _
                     ", [fldHideCompanyTel]" & _
                     ", [fldHideCompanyFax]" & _
                     ", [fldHideCompanyEmail]" & _
                     ", [fldHideCompanyWeb]" & _
                     ", [fldHideCompanyABN]" & _
                     ", [fldHideCompanyContact1]" & _
                     ", [fldHideCompanyContact2]" & _
                     ", [fldHideCompanyActive]" & _
                     ", [fldHideCompanyWeight1Min]" & _
                     ", [fldHideCompanyWeight1Price]" & _
                     ", [fldHideCompanyWeight2Min]" & _
                     ", [fldHideCompanyWeight2Max]" & _
                     ", [fldHideCompanyWeight2Price]" & _
                     ", [fldHideCompanyWeight3Min]" & _
                     ", [fldHideCompanyWeight3Max]" & _
                     ", [fldHideCompanyWeight3Price]" & _
                     ", [fldHideCompanyWeight4Min]" & _
                     ", [fldHideCompanyWeight4Max]" & _
                     ", [fldHideCompanyWeight4Price]" & _
                     ", [fldHideCompanyWeight5Min]" & _
                     ", [fldHideCompanyWeight5Max]" & _
                     ", [fldHideCompanyWeight5Price]" & _
                     ", [fldHideCompanyWeight6Min]" & _
                     ", [fldHideCompanyWeight6Max]" & _
                     ", [fldHideCompanyWeight6Price]" & _
                     ", [fldHideCompanyWeight7Min]" & _
                     ", [fldHideCompanyWeight7Max]" & _
                     ", [fldHideCompanyWeight7Price]" & _
                     ", [fldHideCompanyWeight8Min]" & _
                     ", [fldHideCompanyWeight8Max]" & _
                     ", [fldHideCompanyWeight8Price]" & _
                     ", [fldHideCompanyWeight9Min]" & _
                     ", [fldHideCompanyWeight9Max]" & _
                     ", [fldHideCompanyWeight9Price]" & _
                     ", [fldHideCompanyWeight10Min]" & _
                     ", [fldHideCompanyWeight10Price]" & _
                     " FROM [HideCompany]"

            ' Add parameters
            For Each sp As SqlParameter In aspParams

                ' Check has name
                If Not sp.ParameterName.StartsWith("@") Then
                    ' The name check runs before the ORDER BY check. A call with both a bad name
                    ' and a bad clause reports the name.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        sp.ParameterName)
                End If

                ' Add to WHERE
                arlClauses.Add("[" & sp.ParameterName.Trim("@"c) & _
                                "] = " & sp.ParameterName)
            Next
            ' The WHERE clause must precede ORDER BY in SQL, which is why ordering is appended
            ' only after this step.
            If arlClauses.Count > 0 Then
                ' Conditions are ANDed, as in the unsorted overload.
                strSql &= " WHERE " & Join(arlClauses.ToArray, " AND ")
            End If

            ' Check ORDER BY clause holds only column names, commas and sort directions
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                ' Validation happens after the WHERE clause is built but before any command is
                ' created, so a rejected clause never reaches the server. The Is Nothing test
                ' comes first because Regex.IsMatch throws ArgumentNullException on a null input.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Add ORDER BY clause
            strSql &= " ORDER BY " & strOrderBy

            ' NB: Using connection parameter
            Using scCommand As New SqlCommand(strSql, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Create dataadapter
                Using sdaSqlDataAdapter As New SqlDataAdapter(scCommand)

                    ' Return populated dataset
                    GetDataTableSort = New clsDtHideCompany
                    ' Rows arrive in ORDER BY order and keep that order in the returned table. An
                    ' empty result gives an empty table.
                    sdaSqlDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException

            ' A thread abort is not wrapped.
            Throw

        Catch exp As Exception
            ' Errors from the name check, the ORDER BY check, SQL execution or a timeout all
            ' surface here with the original as the inner exception.
            Throw New ApplicationException("clsDbHideCompany.GetDataTable: Error retrieving data from table " & _
                """HideCompany"": " & exp.Message, exp)
        End Try
    End Function

#End Region

#End Region

End Class
