' Runs SELECT queries on the ProductType table and returns the results as a clsDsProductType
' dataset, a clsDtProductType table or a single clsDrProductType row. The dataset-returning
' methods open and dispose their own connection, built from Connection.PcsConnectionString. The
' table and row methods run on a SqlConnection the caller supplies and never dispose it.
' ParamArray overloads turn each SqlParameter's name into a column filter and join the filters
' with AND; the Like overloads compare string values with LIKE. Sort overloads check strOrderBy
' against SortListOrBlankPattern, pass it through OrderByTerm and append it as ORDER BY. Every
' method wraps any failure except a thread abort in an ApplicationException that keeps the
' original as its inner exception.
Imports System
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductType

    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductType
        Try
            ' create parameter clauses for the "WHERE" condition
            Dim strParamClauses As New List(Of String)

            ' return the rows themselves
            Dim strSql As String = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType]"

            ' extract the WHERE clauses from the parameters
            For Each p As SqlParameter In aspParams
                ' check the parameter name
                If (Not p.ParameterName.StartsWith("@")) Then
                    ' This is thrown inside the Try, so the caller receives it wrapped in the
                    ' general ApplicationException below, with this exception as the inner one. No
                    ' SQL has run yet.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                ' for string-parameters, use " LIKE " instead of " = "
                If (TypeOf (p.Value) Is String) Then
                    ' The column name is the parameter name with '@' trimmed from both ends, so
                    ' each parameter must be named after a ProductType column. The code adds no
                    ' wildcards: any % or _ for a partial match must already be in the value.
                    strParamClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) _
                        & "] LIKE " & p.ParameterName)
                Else
                    ' Every non-string value takes this branch, including Nothing and DBNull, and
                    ' is compared with '='.
                    strParamClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) _
                        & "] = " & p.ParameterName)
                End If
            Next p

            ' append the WHERE clause to the SQL string
            If (strParamClauses.Count > 0) Then
                ' The count check stops a bare " WHERE " being appended when the list is empty,
                ' because joining an empty list gives an empty string.
                strSql += " WHERE " + Join(strParamClauses.ToArray, " AND ")
            End If

            ' get the data
            Using scnDatabase = New SqlConnection(Connection.PcsConnectionString)
                ' The dataset overloads own their connection. It is opened here, and the Using
                ' disposes it even when Fill throws.
                scnDatabase.Open()

                Using cmdSql As SqlCommand = scnDatabase.CreateCommand
                    ' The timeout is in seconds.
                    cmdSql.CommandTimeout = 30
                    cmdSql.CommandText = strSql
                    ' The same parameter objects that named the columns now supply the values,
                    ' bound by name to the placeholders in the WHERE text. A SqlParameter can
                    ' belong to only one parameter collection at a time.
                    cmdSql.Parameters.AddRange(aspParams)

                    Using adpAdapter As New SqlDataAdapter(cmdSql)
                        GetDataSetLike = New clsDsProductType
                        ' Rows go into the dataset table named ProductType. The adapter creates
                        ' that table if the dataset does not already have one.
                        adpAdapter.Fill(GetDataSetLike, "ProductType")
                    End Using
                End Using

                ' If Fill throws, execution skips this line, and the End Using still releases the
                ' connection.
                scnDatabase.Close()
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, instead of being wrapped like other errors.
            Throw
        Catch excAny As System.Exception
            ' The original exception is kept as InnerException, so callers can still inspect the
            ' underlying SqlException.
            Throw New ApplicationException( _
                "clsDbProductType.GetDataSet: Error retrieving data from table ""ProductType"": " & _
                excAny.Message, excAny)
        End Try
    End Function
    ''' <summary>
    ''' Builds the same filter as GetDataSetLike, then adds an ORDER BY taken from strOrderBy. The
    ''' sort string comes before the filters because a ParamArray must be the last parameter. With
    ''' no filters, the whole table is returned in the requested order.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductType
        Try
            ' only allow column names, brackets, commas and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
                ' Only column names, each with an optional ASC or DESC, are accepted. For
                ' example, "[fldProductTypeOrder] DESC, fldProductTypeDescription" passes, but
                ' "LEN(fldProductTypeDescription)" is rejected because of its parentheses. A
                ' null expression is checked as if it were an empty string. The check runs
                ' before any connection is opened, and its exception is wrapped by the general
                ' catch.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' create parameter clauses for the "WHERE" condition
            Dim strParamClauses As New List(Of String)

            ' return the rows themselves
            Dim strSql As String = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType]"

            ' extract the WHERE clauses from the parameters
            For Each p As SqlParameter In aspParams
                ' check the parameter name
                If (Not p.ParameterName.StartsWith("@")) Then
                    ' As in GetDataSetLike, a bad parameter name is caught before the connection
                    ' opens, and the exception reaches the caller wrapped.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                ' for string-parameters, use " LIKE " instead of " = "
                If (TypeOf (p.Value) Is String) Then
                    ' String values get LIKE, so a value such as "Box%" matches every description
                    ' that starts with that text.
                    strParamClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) _
                        & "] LIKE " & p.ParameterName)
                Else
                    ' A Nothing value is not a String, so it lands here and is compared with '='.
                    strParamClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) _
                        & "] = " & p.ParameterName)
                End If
            Next p

            ' append the WHERE clause to the SQL string
            If (strParamClauses.Count > 0) Then
                ' WHERE must come before the ORDER BY that is appended next; otherwise the
                ' statement would not parse.
                strSql += " WHERE " + Join(strParamClauses.ToArray, " AND ")
            End If

            ' finally, add the ORDER BY clause
            strSql += " ORDER BY " + OrderByTerm(strOrderBy)

            ' get the data
            Using scnDatabase = New SqlConnection(Connection.PcsConnectionString)
                ' This overload owns its connection in the same way as GetDataSetLike.
                scnDatabase.Open()

                Using cmdSql As SqlCommand = scnDatabase.CreateCommand
                    cmdSql.CommandTimeout = 30
                    cmdSql.CommandText = strSql
                    ' Only the filter values are bound as parameters. The ORDER BY text goes into
                    ' the SQL exactly as built, after the pattern check at the top.
                    cmdSql.Parameters.AddRange(aspParams)

                    Using adpAdapter As New SqlDataAdapter(cmdSql)
                        GetDataSetLikeSort = New clsDsProductType
                        ' Rows arrive in the requested order and fill the dataset table named
                        ' ProductType.
                        adpAdapter.Fill(GetDataSetLikeSort, "ProductType")
                    End Using
                End Using

                scnDatabase.Close()
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch excAny As System.Exception
            Throw New ApplicationException( _
                "clsDbProductType.GetDataSet: Error retrieving data from table ""ProductType"": " & _
                excAny.Message, excAny)
        End Try
    End Function
    ''' <summary>
    ''' Reads the row whose fldProductTypeID equals the given ID into a new dataset. The ProductType
    ''' table in that dataset is empty when no row has this ID. The query text matches
    ''' GetRecord(Integer).
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal intfldProductTypeID As Integer) As clsDsProductType
        Try
            ' return the rows themselves
            Dim strSql As String = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType] WHERE [fldProductTypeID] = @fldProductTypeID"

            ' get the data
            Using scnDatabase = New SqlConnection(Connection.PcsConnectionString)
                scnDatabase.Open()

                Using cmdSql As SqlCommand = scnDatabase.CreateCommand
                    cmdSql.CommandTimeout = 30
                    cmdSql.CommandText = strSql
                    ' AddWithValue infers the SQL type from the Integer argument, so the
                    ' placeholder is bound as an int.
                    cmdSql.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

                    Using adpAdapter As New SqlDataAdapter(cmdSql)
                        GetDataSet = New clsDsProductType
                        adpAdapter.Fill(GetDataSet, "ProductType")
                    End Using
                End Using

                ' This line is skipped if Fill throws; the End Using still closes the connection
                ' in that case.
                scnDatabase.Close()
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch excAny As System.Exception
            ' Database errors reach the caller wrapped, with the original kept as the inner
            ' exception.
            Throw New ApplicationException( _
                "clsDbProductType.GetDataSet: Error retrieving data from table ""ProductType"": " & _
                excAny.Message, excAny)
        End Try
    End Function
    ''' <summary>
    ''' Single-ID lookup whose result rows are sorted by the validated strOrderBy. The ID filter is
    ''' fixed in the SQL text, and OrderByTerm's output is joined directly after it.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intfldProductTypeID As Integer) As clsDsProductType
        Try
            ' only allow column names, brackets, commas and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
                ' A null sort string is checked as an empty string. A rejected expression throws
                ' before any connection is opened, and the general catch below wraps the
                ' exception.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' return the rows themselves
            Dim strSql As String = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType] WHERE [fldProductTypeID] = @fldProductTypeID ORDER BY " + OrderByTerm(strOrderBy)

            ' get the data
            Using scnDatabase = New SqlConnection(Connection.PcsConnectionString)
                scnDatabase.Open()

                Using cmdSql As SqlCommand = scnDatabase.CreateCommand
                    cmdSql.CommandTimeout = 30
                    cmdSql.CommandText = strSql
                    ' The ID is the only bound value; the ORDER BY text is part of the command
                    ' text itself.
                    cmdSql.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

                    Using adpAdapter As New SqlDataAdapter(cmdSql)
                        GetDataSetSort = New clsDsProductType
                        adpAdapter.Fill(GetDataSetSort, "ProductType")
                    End Using
                End Using

                scnDatabase.Close()
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch excAny As System.Exception
            Throw New ApplicationException( _
                "clsDbProductType.GetDataSet: Error retrieving data from table ""ProductType"": " & _
                excAny.Message, excAny)
        End Try
    End Function

    ''' <summary>
    ''' Same query and result shape as GetDataSet(Integer); only the label in the error message
    ''' differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal intfldProductTypeID As Integer) As clsDsProductType
        Try
            ' return the rows themselves
            Dim strSql As String = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType] WHERE [fldProductTypeID] = @fldProductTypeID"

            ' get the data
            Using scnDatabase = New SqlConnection(Connection.PcsConnectionString)
                scnDatabase.Open()

                Using cmdSql As SqlCommand = scnDatabase.CreateCommand
                    cmdSql.CommandTimeout = 30
                    cmdSql.CommandText = strSql
                    ' The placeholder name must match @fldProductTypeID in the SQL text exactly.
                    cmdSql.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

                    Using adpAdapter As New SqlDataAdapter(cmdSql)
                        GetRecord = New clsDsProductType
                        adpAdapter.Fill(GetRecord, "ProductType")
                    End Using
                End Using

                scnDatabase.Close()
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch excAny As System.Exception
            Throw New ApplicationException( _
                "clsDbProductType.GetRecord: Error retrieving data from table ""ProductType"": " & _
                excAny.Message, excAny)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match filter into a new dataset. Unlike GetRecordLike, every parameter is compared
    ''' with '=', including strings, so a '%' in a value is matched as a literal character.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductType
        Try
            ' create parameter clauses for the "WHERE" condition
            Dim strParamClauses As New List(Of String)

            ' return the rows themselves
            Dim strSql As String = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType]"

            ' extract the WHERE clauses from the parameters
            For Each p As SqlParameter In aspParams
                ' check the parameter name
                If (Not p.ParameterName.StartsWith("@")) Then
                    ' Thrown inside the Try, so the caller receives it wrapped; nothing has run
                    ' against the database yet.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' Takes the column from the parameter name, so @fldProductTypeActive filters
                ' [fldProductTypeActive]. Two parameters with the same name would produce two
                ' identical clauses.
                strParamClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) _
                    & "] = " & p.ParameterName)
            Next p

            ' append the WHERE clause to the SQL string
            If (strParamClauses.Count > 0) Then
                ' Clauses are joined with AND, so a row is returned only when every filter holds.
                strSql += " WHERE " + Join(strParamClauses.ToArray, " AND ")
            End If

            ' get the data
            Using scnDatabase = New SqlConnection(Connection.PcsConnectionString)
                scnDatabase.Open()

                Using cmdSql As SqlCommand = scnDatabase.CreateCommand
                    cmdSql.CommandTimeout = 30
                    cmdSql.CommandText = strSql
                    ' Values bind by name, so the order of the parameters does not matter.
                    cmdSql.Parameters.AddRange(aspParams)

                    Using adpAdapter As New SqlDataAdapter(cmdSql)
                        GetRecord = New clsDsProductType
                        adpAdapter.Fill(GetRecord, "ProductType")
                    End Using
                End Using

                scnDatabase.Close()
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch excAny As System.Exception
            Throw New ApplicationException( _
                "clsDbProductType.GetRecord: Error retrieving data from table ""ProductType"": " & _
                excAny.Message, excAny)
        End Try
    End Function
    ''' <summary>
    ''' Filter building and result match GetDataSetLike: LIKE for strings and '=' otherwise, with no
    ''' parameters returning the whole table into a new dataset.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductType
        Try
            ' create parameter clauses for the "WHERE" condition
            Dim strParamClauses As New List(Of String)

            ' return the rows themselves
            Dim strSql As String = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType]"

            ' extract the WHERE clauses from the parameters
            For Each p As SqlParameter In aspParams
                ' check the parameter name
                If (Not p.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                ' for string-parameters, use " LIKE " instead of " = "
                If (TypeOf (p.Value) Is String) Then
                    ' The caller supplies any wildcard inside the value; an unwildcarded string
                    ' makes LIKE behave like an equality test.
                    strParamClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) _
                        & "] LIKE " & p.ParameterName)
                Else
                    strParamClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) _
                        & "] = " & p.ParameterName)
                End If
            Next p

            ' append the WHERE clause to the SQL string
            If (strParamClauses.Count > 0) Then
                strSql += " WHERE " + Join(strParamClauses.ToArray, " AND ")
            End If

            ' get the data
            Using scnDatabase = New SqlConnection(Connection.PcsConnectionString)
                scnDatabase.Open()

                Using cmdSql As SqlCommand = scnDatabase.CreateCommand
                    cmdSql.CommandTimeout = 30
                    cmdSql.CommandText = strSql
                    cmdSql.Parameters.AddRange(aspParams)

                    Using adpAdapter As New SqlDataAdapter(cmdSql)
                        ' The dataset is created before Fill, so even an empty result returns an
                        ' empty ProductType table rather than Nothing.
                        GetRecordLike = New clsDsProductType
                        adpAdapter.Fill(GetRecordLike, "ProductType")
                    End Using
                End Using

                scnDatabase.Close()
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch excAny As System.Exception
            Throw New ApplicationException( _
                "clsDbProductType.GetRecord: Error retrieving data from table ""ProductType"": " & _
                excAny.Message, excAny)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row of the unfiltered ProductType table, or Nothing when the table is
    ''' empty. The query has no ORDER BY, so the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrProductType
        ' The variable starts as Nothing, which is the result the caller gets when no row is read.
        Dim drRecord As clsDrProductType = Nothing

        Try
            ' return the rows themselves
            Dim strSql As String = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType]"

            ' get the data
            Using cmdSql As SqlCommand = scConnection.CreateCommand
                cmdSql.CommandTimeout = 30
                cmdSql.CommandText = strSql

                Using adpAdapter As New SqlDataAdapter(cmdSql)
                    Using dtTable = New clsDtProductType
                        ' Fill reads every row of the result into the table, even though only the
                        ' first row is kept.
                        adpAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' The DirectCast relies on clsDtProductType producing clsDrProductType
                            ' rows. If it did not, an InvalidCastException would be raised and
                            ' wrapped by the catch.
                            drRecord = DirectCast(dtTable.Rows(0), clsDrProductType)
                        End If
                    End Using
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch excAny As System.Exception
            Throw New ApplicationException( _
                "clsDbProductType.GetDataRow: Error retrieving data from table ""ProductType"": " & _
                excAny.Message, excAny)
        End Try

        ' The Return sits after the Try so that the Nothing default reaches the caller when there
        ' is no row.
        Return drRecord
    End Function
    ''' <summary>
    ''' Returns the first row that matches every parameter with '=', or Nothing if none match. With
    ''' no parameters the query has no WHERE and behaves like GetDataRow(SqlConnection).
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrProductType
        Dim drRecord As clsDrProductType = Nothing

        Try
            ' create parameter clauses for the "WHERE" condition
            Dim strParamClauses As New List(Of String)

            ' return the rows themselves
            Dim strSql As String = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType]"

            ' extract the WHERE clauses from the parameters
            For Each p As SqlParameter In aspParams
                ' check the parameter name
                If (Not p.ParameterName.StartsWith("@")) Then
                    ' A missing '@' is caught before the command is created, and the exception is
                    ' wrapped by the catch below.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' Strings are compared with '=' here as well; only GetDataRowLike switches to
                ' LIKE.
                strParamClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) _
                    & "] = " & p.ParameterName)
            Next p

            ' append the WHERE clause to the SQL string
            If (strParamClauses.Count > 0) Then
                strSql += " WHERE " + Join(strParamClauses.ToArray, " AND ")
            End If

            ' get the data
            Using cmdSql As SqlCommand = scConnection.CreateCommand
                cmdSql.CommandTimeout = 30
                cmdSql.CommandText = strSql
                ' The parameter objects become part of this command's collection for as long as
                ' the command exists.
                cmdSql.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlDataAdapter(cmdSql)
                    Using dtTable = New clsDtProductType
                        adpAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' When several rows match, the rest are discarded with the table when
                            ' its Using ends.
                            drRecord = DirectCast(dtTable.Rows(0), clsDrProductType)
                        End If
                    End Using
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch excAny As System.Exception
            Throw New ApplicationException( _
                "clsDbProductType.GetDataRow: Error retrieving data from table ""ProductType"": " & _
                excAny.Message, excAny)
        End Try

        Return drRecord
    End Function
    ''' <summary>
    ''' Same as GetDataRow with parameters, except string values use LIKE. A pattern can match many
    ''' rows, and only the first one read is returned.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrProductType
        Dim drRecord As clsDrProductType = Nothing

        Try
            ' create parameter clauses for the "WHERE" condition
            Dim strParamClauses As New List(Of String)

            ' return the rows themselves
            Dim strSql As String = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType]"

            ' extract the WHERE clauses from the parameters
            For Each p As SqlParameter In aspParams
                ' check the parameter name
                If (Not p.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                ' for string-parameters, use " LIKE " instead of " = "
                If (TypeOf (p.Value) Is String) Then
                    ' For example, @fldProductTypeDescription = "Pal%" becomes
                    ' "[fldProductTypeDescription] LIKE @fldProductTypeDescription".
                    strParamClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) _
                        & "] LIKE " & p.ParameterName)
                Else
                    strParamClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) _
                        & "] = " & p.ParameterName)
                End If
            Next p

            ' append the WHERE clause to the SQL string
            If (strParamClauses.Count > 0) Then
                strSql += " WHERE " + Join(strParamClauses.ToArray, " AND ")
            End If

            ' get the data
            Using cmdSql As SqlCommand = scConnection.CreateCommand
                cmdSql.CommandTimeout = 30
                cmdSql.CommandText = strSql
                ' The bound values feed both the LIKE and the '=' clauses by name.
                cmdSql.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlDataAdapter(cmdSql)
                    Using dtTable = New clsDtProductType
                        adpAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' Nothing is returned when the pattern matches no row.
                            drRecord = DirectCast(dtTable.Rows(0), clsDrProductType)
                        End If
                    End Using
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch excAny As System.Exception
            Throw New ApplicationException( _
                "clsDbProductType.GetDataRow: Error retrieving data from table ""ProductType"": " & _
                excAny.Message, excAny)
        End Try

        Return drRecord
    End Function

    ''' <summary>
    ''' Looks up one ID on the caller's connection and returns that row, or Nothing when no row has
    ''' the ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intfldProductTypeID As Integer) As clsDrProductType
        Dim drRecord As clsDrProductType = Nothing

        Try
            ' return the rows themselves
            Dim strSql As String = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType] WHERE [fldProductTypeID] = @fldProductTypeID"

            ' get the data
            Using cmdSql As SqlCommand = scConnection.CreateCommand
                cmdSql.CommandTimeout = 30
                cmdSql.CommandText = strSql
                ' Binding the ID as a parameter keeps the command text identical for every ID.
                cmdSql.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

                Using adpAdapter As New SqlDataAdapter(cmdSql)
                    Using dtTable = New clsDtProductType
                        adpAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' Only the first row is kept if more than one row shares the ID.
                            drRecord = DirectCast(dtTable.Rows(0), clsDrProductType)
                        End If
                    End Using
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch excAny As System.Exception
            Throw New ApplicationException( _
                "clsDbProductType.GetDataRow: Error retrieving data from table ""ProductType"": " & _
                excAny.Message, excAny)
        End Try

        Return drRecord
    End Function

    ''' <summary>
    ''' Returns the whole ProductType table as a new typed table filled on the caller's connection.
    ''' The result is an empty table, not Nothing, when there are no rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtProductType
        Try
            ' return the rows themselves
            Dim strSql As String = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType]"

            ' get the data
            Using cmdSql As SqlCommand = scConnection.CreateCommand
                cmdSql.CommandTimeout = 30
                cmdSql.CommandText = strSql

                Using adpAdapter As New SqlDataAdapter(cmdSql)
                    GetDataTable = New clsDtProductType
                    ' Unlike the row overloads, this table is not in a Using block; it is handed
                    ' to the caller, who owns it.
                    adpAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch excAny As System.Exception
            Throw New ApplicationException( _
                "clsDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & _
                excAny.Message, excAny)
        End Try
    End Function
    ''' <summary>
    ''' Returns the whole table on the caller's connection, sorted by strOrderBy once it passes the
    ''' pattern check.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtProductType
        Try
            ' only allow column names, brackets, commas and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
                ' The check runs before any command is created on the caller's connection, and the
                ' exception is wrapped by the catch.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' return the rows themselves
            Dim strSql As String = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType] ORDER BY " + OrderByTerm(strOrderBy)

            ' get the data
            Using cmdSql As SqlCommand = scConnection.CreateCommand
                cmdSql.CommandTimeout = 30
                cmdSql.CommandText = strSql

                Using adpAdapter As New SqlDataAdapter(cmdSql)
                    GetDataTableSort = New clsDtProductType
                    ' The new table holds the rows in the order set by OrderByTerm.
                    adpAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch excAny As System.Exception
            Throw New ApplicationException( _
                "clsDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & _
                excAny.Message, excAny)
        End Try
    End Function

    ''' <summary>
    ''' Returns a filtered table on the caller's connection, comparing every parameter with '='.
    ''' With no parameters, the whole table is returned.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductType
        Try
            ' create parameter clauses for the "WHERE" condition
            Dim strParamClauses As New List(Of String)

            ' return the rows themselves
            Dim strSql As String = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType]"

            ' extract the WHERE clauses from the parameters
            For Each p As SqlParameter In aspParams
                ' check the parameter name
                If (Not p.ParameterName.StartsWith("@")) Then
                    ' The caller receives this wrapped, and the connection is left untouched.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' For example, @fldProductTypeID = 3 becomes "[fldProductTypeID] =
                ' @fldProductTypeID".
                strParamClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) _
                    & "] = " & p.ParameterName)
            Next p

            ' append the WHERE clause to the SQL string
            If (strParamClauses.Count > 0) Then
                strSql += " WHERE " + Join(strParamClauses.ToArray, " AND ")
            End If

            ' get the data
            Using cmdSql As SqlCommand = scConnection.CreateCommand
                cmdSql.CommandTimeout = 30
                cmdSql.CommandText = strSql
                ' The parameter objects are attached to this command to supply the values for the
                ' placeholders.
                cmdSql.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlDataAdapter(cmdSql)
                    GetDataTable = New clsDtProductType
                    ' The table is returned even when empty, so callers can check Rows.Count
                    ' instead of testing for Nothing.
                    adpAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch excAny As System.Exception
            Throw New ApplicationException( _
                "clsDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & _
                excAny.Message, excAny)
        End Try
    End Function
    ''' <summary>
    ''' Combines the exact-match filter of GetDataTable(SqlConnection, SqlParameter()) with the
    ''' checked ORDER BY. The WHERE clause is appended first, then the sort.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductType
        Try
            ' only allow column names, brackets, commas and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
                ' A null sort string is treated as empty. A rejected expression stops the method
                ' before the filters are even read.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' create parameter clauses for the "WHERE" condition
            Dim strParamClauses As New List(Of String)

            ' return the rows themselves
            Dim strSql As String = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
                "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] " & _
                "FROM [ProductType]"

            ' extract the WHERE clauses from the parameters
            For Each p As SqlParameter In aspParams
                ' check the parameter name
                If (Not p.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                strParamClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) _
                    & "] = " & p.ParameterName)
            Next p

            ' append the WHERE clause to the SQL string
            If (strParamClauses.Count > 0) Then
                ' This has to happen before the ORDER BY that follows, or the statement would not
                ' parse.
                strSql += " WHERE " + Join(strParamClauses.ToArray, " AND ")
            End If

            ' finally, add the ORDER BY clause
            strSql += " ORDER BY " + OrderByTerm(strOrderBy)

            ' get the data
            Using cmdSql As SqlCommand = scConnection.CreateCommand
                cmdSql.CommandTimeout = 30
                cmdSql.CommandText = strSql
                ' Only the filter values are bound; the sort expression is plain text in the
                ' command.
                cmdSql.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlDataAdapter(cmdSql)
                    GetDataTableSort = New clsDtProductType
                    adpAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch excThread As System.Threading.ThreadAbortException
            Throw
        Catch excAny As System.Exception
            ' Every failure, including a bad sort expression or parameter name, reaches the caller
            ' as an ApplicationException with the original as its inner exception.
            Throw New ApplicationException( _
                "clsDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & _
                excAny.Message, excAny)
        End Try
    End Function

End Class
