' Reads rows of the PosMarkdownBarcodes table (ID, Barcode, Amount, Enabled) and hands them back
' as a typed dataset, a typed table or a single typed row. The dataset methods run on the
' connection alone. The table and row methods bind their command to a caller-supplied transaction.
' Filters are built from the names of the SqlParameter objects passed in: the "Like" methods
' compare string values with LIKE, and the other filtered methods use equality. The "Sort" methods
' append an ORDER BY from OrderByTerm. Each call builds its own command and adapter, so no state
' is shared between calls. Every failure except a thread abort reaches the caller wrapped in an
' ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosMarkdownBarcodes

#Region " Methods "

#Region " Protected "

#Region " Get "

    ''' <summary>
    ''' Returns every matching row in a new dataset, under a table named PosMarkdownBarcodes, with
    ''' no transaction involved. Each parameter becomes one condition, and the conditions are joined
    ''' with AND. String values are compared with LIKE, so the caller puts any % or _ wildcards into
    ''' the value itself; other values use =. With no parameters the query has no WHERE and returns
    ''' the whole table.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDsPosMarkdownBarcodes
        ' The Try also covers the building of the WHERE text. A missing-'@' exception thrown in
        ' the loop is therefore caught below and reaches the caller wrapped in a second
        ' ApplicationException, whose message ends with the inner message.
        Try
            ' Declare our SQL query string:
            Dim strSql As String = _
                "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
            ' Holds one condition per parameter, in the order the parameters were passed. Each
            ' condition names the parameter placeholder rather than embedding its value, so values
            ' travel separately through the command's parameter collection.
            Dim asWhere As New Generic.List(Of String)
            For Each pParam As SqlParameter In aspParams
                ' The column name is derived from the parameter name, so each name must be "@"
                ' followed by the column, such as "@Barcode". A name without the prefix is refused
                ' before any SQL is sent.
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                Else
                    ' The choice depends on the value's runtime type, not on SqlDbType. A String
                    ' value therefore gets LIKE even if the parameter's SqlDbType was set to
                    ' something else.
                    If TypeOf pParam.Value Is String Then
                        ' Trim removes '@' from both ends to give the bracketed column. For
                        ' example, @Barcode with the value "5012%" gives "[Barcode] LIKE
                        ' @Barcode", which matches barcodes starting with 5012.
                        asWhere.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
                    Else
                        ' Numbers, booleans and DBNull values all get equality. With ANSI_NULLS
                        ' on, a DBNull value matches no rows, because "= NULL" is never true.
                        asWhere.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                    End If
                End If
            Next
            ' Worked example: @Barcode = "50%" and @Enabled = True give "WHERE [Barcode] LIKE
            ' @Barcode AND [Enabled] = @Enabled". A single parameter gives one condition with no
            ' AND.
            If asWhere.Count > 0 Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' Add our WHERE clause.
            ' Select the rows specified, and return them in a dataset:
            Using scmCommand As New SqlCommand(strSql, scConnection)
                ' The timeout is in seconds. A query that runs longer fails with a SqlException,
                ' which the handler below wraps.
                scmCommand.CommandTimeout = 30
                ' The same parameter objects whose names went into the WHERE text are attached
                ' here, so placeholders and values stay paired. A SqlParameter already held by
                ' another command's collection is rejected, so each call needs its own parameter
                ' objects.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dsOutput As New clsDsPosMarkdownBarcodes
                    ' Fill opens a closed connection and closes it again afterwards, and it leaves
                    ' an already open connection open. Rows go into the dataset table named
                    ' PosMarkdownBarcodes, which Fill creates if the dataset lacks it.
                    sdaAdapter.Fill(dsOutput, "PosMarkdownBarcodes")
                    ' Returning inside the Using blocks still disposes the command and adapter.
                    ' The dataset itself is not disposed and belongs to the caller.
                    Return dsOutput
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged so the general handler below does not wrap them
            ' in an ApplicationException.
            Throw
        Catch exError As Exception
            ' Failed to retrieve; report the error:
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: Error retrieving data from table ""PosMarkdownBarcodes""" & ": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Same filter rules as GetDataSetLike, with the rows ordered by whatever OrderByTerm returns
    ''' for strOrderBy. The sort text comes first because the ParamArray of filter parameters has to
    ''' be the last argument.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal ParamArray aspParams() As SqlParameter) As clsDsPosMarkdownBarcodes
        ' OrderByTerm is also called inside this Try, so any exception it raises is reported the
        ' same way as a failed query.
        Try
            ' Declare our SQL query string:
            Dim strSql As String = _
                "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
            Dim asWhere As New Generic.List(Of String)
            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                Else
                    ' Same LIKE-or-equals choice as GetDataSetLike, decided separately for each
                    ' parameter. Mixed filters such as a string Barcode pattern together with a
                    ' numeric Amount are therefore allowed.
                    If TypeOf pParam.Value Is String Then
                        asWhere.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
                    Else
                        asWhere.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                    End If
                End If
            Next
            ' ORDER BY must follow WHERE in SQL, so it is appended only after the conditions. With
            ' no parameters the text is just the SELECT followed by ORDER BY.
            If asWhere.Count > 0 Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' strOrderBy goes into the SQL text as given, so it must be valid ORDER BY text such
            ' as "[Barcode] DESC".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Add our WHERE clause.
            ' Select the rows specified, and return them in a dataset:
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                ' Parameters are attached after the full text, including ORDER BY, has been built.
                ' The ORDER BY part itself carries no parameters.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dsOutput As New clsDsPosMarkdownBarcodes
                    ' The dataset is filled under the table name PosMarkdownBarcodes, the same as
                    ' in the other dataset methods, so callers can read the rows by that name
                    ' whichever method they used.
                    sdaAdapter.Fill(dsOutput, "PosMarkdownBarcodes")
                    Return dsOutput
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            ' A thread abort passes through untouched, as in GetDataSetLike.
            Throw
        Catch exError As Exception
            ' Failed to retrieve; report the error:
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: Error retrieving data from table ""PosMarkdownBarcodes""" & ": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Reads the rows whose ID equals intID into a new dataset. An ID with no row gives an empty
    ''' table rather than an error.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal intID As Integer) As clsDsPosMarkdownBarcodes
        Try
            ' Declare our SQL query string:
            Dim strSql As String = _
                "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]" & _
                " WHERE [ID] = @ID"

            ' Add our WHERE clause.
            ' Select the rows specified, and return them in a dataset:
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Integer argument, so @ID is sent as an
                ' int. It is the only placeholder in the fixed query text.
                scmCommand.Parameters.AddWithValue("@ID", intID)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dsOutput As New clsDsPosMarkdownBarcodes
                    ' On an open connection Fill keeps it open; on a closed one it opens the
                    ' connection just for this query.
                    sdaAdapter.Fill(dsOutput, "PosMarkdownBarcodes")
                    Return dsOutput
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Failed to retrieve; report the error:
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: Error retrieving data from table ""PosMarkdownBarcodes""" & ": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Like GetDataSet for a single ID, with OrderByTerm(strOrderBy) appended after the WHERE when
    ''' the string is built.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal intID As Integer) As clsDsPosMarkdownBarcodes
        Try
            ' Declare our SQL query string:
            Dim strSql As String = _
                "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]" & _
                " WHERE [ID] = @ID ORDER BY " & OrderByTerm(strOrderBy)

            ' Add our WHERE clause.
            ' Select the rows specified, and return them in a dataset:
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                ' Only @ID is bound; the sort text becomes part of the SQL text rather than a
                ' parameter.
                scmCommand.Parameters.AddWithValue("@ID", intID)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dsOutput As New clsDsPosMarkdownBarcodes
                    sdaAdapter.Fill(dsOutput, "PosMarkdownBarcodes")
                    Return dsOutput
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Failed to retrieve; report the error:
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataSet: Error retrieving data from table ""PosMarkdownBarcodes""" & ": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same ID query as GetDataSet and returns the result in the same form: a dataset
    ''' whose PosMarkdownBarcodes table holds the matching rows, or none.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal intID As Integer) As clsDsPosMarkdownBarcodes
        Try
            ' Declare our SQL query string:
            Dim strSql As String = _
                "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]" & _
                " WHERE [ID] = @ID"

            ' Add our WHERE clause.
            ' Select the rows specified, and return them in a dataset:
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@ID", intID)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dtOutput As New clsDsPosMarkdownBarcodes
                    sdaAdapter.Fill(dtOutput, "PosMarkdownBarcodes")
                    Return dtOutput
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Failed to retrieve; report the error:
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetRecord: Error retrieving data from table ""PosMarkdownBarcodes""" & ": " & exError.Message, exError)
        End Try
    End Function

    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal ParamArray aspParams() As SqlParameter) As clsDsPosMarkdownBarcodes
        Try
            ' Declare our SQL query string:
            Dim strSql As String = _
                "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
            Dim asWhere As New Generic.List(Of String)
            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                Else
                    ' For example, @ID = 7 gives "[ID] = @ID". Adding @Enabled = True turns this
                    ' into "[ID] = @ID AND [Enabled] = @Enabled".
                    asWhere.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                End If
            Next
            If asWhere.Count > 0 Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' Add our WHERE clause.
            ' Select the rows specified, and return them in a dataset:
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                ' Parameters go in after the WHERE text has been checked. If any name lacks the
                ' '@', the call fails before the command exists.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dtOutput As New clsDsPosMarkdownBarcodes
                    sdaAdapter.Fill(dtOutput, "PosMarkdownBarcodes")
                    Return dtOutput
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Failed to retrieve; report the error:
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetRecord: Error retrieving data from table ""PosMarkdownBarcodes""" & ": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Same filter rules as GetDataSetLike, returning a dataset. String values are matched as LIKE
    ''' patterns, and everything else by equality.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams() As SqlParameter) As clsDsPosMarkdownBarcodes
        Try
            ' Declare our SQL query string:
            Dim strSql As String = _
                "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
            Dim asWhere As New Generic.List(Of String)
            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                Else
                    ' A string value without % or _ works as a plain pattern and matches only that
                    ' exact text.
                    If TypeOf pParam.Value Is String Then
                        asWhere.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
                    Else
                        asWhere.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                    End If
                End If
            Next
            If asWhere.Count > 0 Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' Add our WHERE clause.
            ' Select the rows specified, and return them in a dataset:
            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dtOutput As New clsDsPosMarkdownBarcodes
                    sdaAdapter.Fill(dtOutput, "PosMarkdownBarcodes")
                    ' Empty filters return every row of the table, just as the other filtered
                    ' methods do.
                    Return dtOutput
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Failed to retrieve; report the error:
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetRecord: Error retrieving data from table ""PosMarkdownBarcodes""" & ": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Runs an unfiltered query for the whole table inside the given transaction and keeps only the
    ''' first row read. It returns Nothing when the table is empty. Without an ORDER BY, the server
    ''' decides which row comes first.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction) As clsDrPosMarkdownBarcodes
        ' Declared outside the Try so that a value set inside it is still available at the Return
        ' after End Try. It stays Nothing when no row was read.
        Dim drOutput As clsDrPosMarkdownBarcodes = Nothing
        Try
            ' Declare our SQL query string:
            Dim strSql As String = _
                "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            ' Select the rows specified, and return them in a dataset:
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' SqlClient refuses to run a command on a connection with a pending local
                ' transaction unless the command carries that transaction. For the transaction to
                ' exist, the connection must already be open.
                scmCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Using dtOutput As New clsDtPosMarkdownBarcodes
                        ' Fill(DataTable) writes rows straight into this typed table; no dataset
                        ' or table name is involved here.
                        sdaAdapter.Fill(dtOutput)
                        If (dtOutput.Rows.Count > 0) Then
                            ' The CType works only if the typed table produces rows of this row
                            ' type. Otherwise an InvalidCastException is raised and wrapped by the
                            ' handler below. Rows after the first are discarded along with the
                            ' table.
                            drOutput = CType(dtOutput.Rows(0), clsDrPosMarkdownBarcodes)
                        End If
                    End Using
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Failed to retrieve; report the error:
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataRow: Error retrieving data from table ""PosMarkdownBarcodes""" & ": " & exError.Message, exError)
        End Try
        ' Reached only when no exception was thrown; otherwise the wrapped exception has already
        ' left the method.
        Return drOutput
    End Function

    ''' <summary>
    ''' Equality filter inside the transaction; returns the first matching row, or Nothing when
    ''' nothing matches. A string value must match exactly.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDrPosMarkdownBarcodes
        Dim drOutput As clsDrPosMarkdownBarcodes = Nothing
        Try
            ' Declare our SQL query string:
            Dim strSql As String = _
                "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
            Dim asWhere As New Generic.List(Of String)
            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                Else
                    ' Same name-to-column rule as elsewhere: "@Barcode" filters on [Barcode].
                    asWhere.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                End If
            Next
            If asWhere.Count > 0 Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' Add our WHERE clause.
            ' Select the rows specified, and return them in a dataset:
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The command carries the transaction, so the rows read are those visible to that
                ' transaction, including its own uncommitted changes.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Using dtOutput As New clsDtPosMarkdownBarcodes
                        sdaAdapter.Fill(dtOutput)
                        ' A filter matching several rows still yields one row; the caller cannot
                        ' tell that more existed.
                        If (dtOutput.Rows.Count > 0) Then
                            drOutput = CType(dtOutput.Rows(0), clsDrPosMarkdownBarcodes)
                        End If
                    End Using
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Failed to retrieve; report the error:
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataRow: Error retrieving data from table ""PosMarkdownBarcodes""" & ": " & exError.Message, exError)
        End Try
        Return drOutput
    End Function

    Friend Shared Overloads Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDrPosMarkdownBarcodes
        Dim drOutput As clsDrPosMarkdownBarcodes = Nothing
        Try
            ' Declare our SQL query string:
            Dim strSql As String = _
                "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
            Dim asWhere As New Generic.List(Of String)
            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                Else
                    ' The same runtime-type test as GetDataSetLike picks between LIKE and equality
                    ' for each parameter.
                    If TypeOf pParam.Value Is String Then
                        asWhere.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
                    Else
                        asWhere.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                    End If
                End If
            Next
            If asWhere.Count > 0 Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' Add our WHERE clause.
            ' Select the rows specified, and return them in a dataset:
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Using dtOutput As New clsDtPosMarkdownBarcodes
                        sdaAdapter.Fill(dtOutput)
                        If (dtOutput.Rows.Count > 0) Then
                            ' Only the first row survives the method. With a broad pattern, which
                            ' row that is depends on the server's read order.
                            drOutput = CType(dtOutput.Rows(0), clsDrPosMarkdownBarcodes)
                        End If
                    End Using
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Failed to retrieve; report the error:
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataRow: Error retrieving data from table ""PosMarkdownBarcodes""" & ": " & exError.Message, exError)
        End Try
        Return drOutput
    End Function

    ''' <summary>
    ''' Looks up one ID inside the transaction and returns that row, or Nothing if the ID is absent.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal intID As Integer) As clsDrPosMarkdownBarcodes
        Dim drOutput As clsDrPosMarkdownBarcodes = Nothing
        Try
            ' Declare our SQL query string:
            Dim strSql As String = _
                "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]" & _
                " WHERE [ID] = @ID"

            ' Add our WHERE clause.
            ' Select the rows specified, and return them in a dataset:
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' @ID is sent as an int, inferred from intID, as in GetDataSet.
                scmCommand.Parameters.AddWithValue("@ID", intID)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Using dtOutput As New clsDtPosMarkdownBarcodes
                        sdaAdapter.Fill(dtOutput)
                        If (dtOutput.Rows.Count > 0) Then
                            ' Nothing rather than an exception signals a missing ID, so callers
                            ' must test the result before using it.
                            drOutput = CType(dtOutput.Rows(0), clsDrPosMarkdownBarcodes)
                        End If
                    End Using
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Failed to retrieve; report the error:
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataRow: Error retrieving data from table ""PosMarkdownBarcodes""" & ": " & exError.Message, exError)
        End Try
        Return drOutput
    End Function

    ''' <summary>
    ''' Reads the whole table inside the transaction into a new typed table and returns it
    ''' undisposed. An empty table yields a table with no rows, not Nothing.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction) As clsDtPosMarkdownBarcodes
        Try
            ' Declare our SQL query string:
            Dim strSql As String = _
                "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

            ' Select the rows specified, and return them in a dataset:
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dtOutput As New clsDtPosMarkdownBarcodes
                    ' Unlike the row methods, the table is not wrapped in Using, because it is the
                    ' value handed back to the caller.
                    sdaAdapter.Fill(dtOutput)
                    Return dtOutput
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Failed to retrieve; report the error:
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: Error retrieving data from table ""PosMarkdownBarcodes""" & ": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Whole-table read inside the transaction, ordered by what OrderByTerm returns for strOrderBy.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction) As clsDtPosMarkdownBarcodes
        Try
            ' Declare our SQL query string:
            Dim strSql As String = _
                "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            ' Select the rows specified, and return them in a dataset:
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' The same 30-second limit applies to the sorted query.
                scmCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dtOutput As New clsDtPosMarkdownBarcodes
                    sdaAdapter.Fill(dtOutput)
                    Return dtOutput
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Failed to retrieve; report the error:
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: Error retrieving data from table ""PosMarkdownBarcodes""" & ": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter inside the transaction, returning every matching row in a new typed table. A
    ''' string value must match exactly.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDtPosMarkdownBarcodes
        Try
            ' Declare our SQL query string:
            Dim strSql As String = _
                "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
            Dim asWhere As New Generic.List(Of String)
            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                Else
                    ' No LIKE branch here: "@Barcode" with the value "50%" looks for the literal
                    ' text 50%, not for barcodes starting with 50.
                    asWhere.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                End If
            Next
            If asWhere.Count > 0 Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' Select the rows specified, and return them in a dataset:
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The placeholders in the text and the attached parameters come from the same
                ' array, so their count and names always agree.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dtOutput As New clsDtPosMarkdownBarcodes
                    sdaAdapter.Fill(dtOutput)
                    Return dtOutput
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Failed to retrieve; report the error:
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: Error retrieving data from table ""PosMarkdownBarcodes""" & ": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter inside the transaction, followed by ORDER BY, so this is the sorted form of
    ''' the filtered GetDataTable.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsDtPosMarkdownBarcodes
        Try
            ' Declare our SQL query string:
            Dim strSql As String = _
                "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
            Dim asWhere As New Generic.List(Of String)
            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                Else
                    ' Conditions are collected before the ORDER BY is added, because that clause
                    ' has to come last in the statement.
                    asWhere.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                End If
            Next
            If asWhere.Count > 0 Then
                strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' With no parameters this gives "SELECT ... FROM [PosMarkdownBarcodes] ORDER BY ...",
            ' the same query text as the unfiltered GetDataTableSort.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Select the rows specified, and return them in a dataset:
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dtOutput As New clsDtPosMarkdownBarcodes
                    sdaAdapter.Fill(dtOutput)
                    ' The returned table belongs to the caller; the command and adapter are
                    ' disposed as the method returns.
                    Return dtOutput
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Failed to retrieve; report the error:
            Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: Error retrieving data from table ""PosMarkdownBarcodes""" & ": " & exError.Message, exError)
        End Try
    End Function

#End Region

#End Region

#End Region

End Class
