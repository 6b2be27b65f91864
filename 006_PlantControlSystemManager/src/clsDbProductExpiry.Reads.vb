' Reads rows of the ProductExpiry table and returns them as a single row, a typed table or a typed
' data set. Each query method builds a SELECT over the same four columns. It may add a WHERE
' clause built from caller SqlParameters or from the three key values, and it may add an ORDER BY
' whose text passes through CheckOrderBy. It then fills the result through a SqlDataAdapter on a
' connection opened from Connection.PcsConnectionString. Each call opens and closes its own
' connection, so the query methods share no state and can be called in any order. Failures other
' than thread aborts reach callers as ApplicationException with the original exception kept as
' InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductExpiry

    ' "ProductExpiry" table -> "clsDsProductExpiry" and "clsDtProductExpiry" class
    ' Selects multiple records from table. No parameters.
    '       Use this as a canned query.
    Friend Shared Function GetDataRow() As clsDrProductExpiry
        ' Stays Nothing when the query returns no rows, which is how callers detect an empty
        ' table.
        Dim drItem As clsDrProductExpiry = Nothing

        Try
            Dim strSQL As String

            ' There is no WHERE or ORDER BY, so the row returned is whichever the server yields
            ' first. When ProductExpiry holds more than one record, this query does not fix which
            ' one that is.
            strSQL = _
                "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] " & _
                "FROM [ProductExpiry]"

            ' The connection, command, adapter and table each sit in a Using block, so they are
            ' disposed even when Fill throws and control moves to the Catch below.
            Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
                ' Opened before the adapter is used. Fill leaves an already open connection open,
                ' so the Close below is what ends it.
                cnSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, cnSelect)
                    ' Seconds the command may run before SqlClient raises a timeout, which the
                    ' Catch below wraps like any other failure.
                    cmSelect.CommandTimeout = 30

                    Using daSelect As New SqlDataAdapter(cmSelect)
                        ' Only the first row is kept. All other filled rows go away with the table
                        ' when this block ends.
                        Using dtSelect As New clsDtProductExpiry
                            daSelect.Fill(dtSelect)
                            ' A Rows.Count of 0 leaves drItem as Nothing instead of raising an
                            ' error.
                            If dtSelect.Rows.Count > 0 Then
                                drItem = dtSelect.Rows(0)
                            End If
                        End Using
                    End Using

                End Using
                ' Close returns the connection to the pool before End Using disposes it. Disposal
                ' alone would also close it.
                cnSelect.Close()
            End Using

        Catch tx As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged so it is not buried inside the
            ' ApplicationException below.
            Throw

        Catch ex As Exception
            ' Any other failure, such as an open, timeout or SQL error, is wrapped here. The
            ' original exception is kept as InnerException and its message is appended, so callers
            ' only need to catch one exception type.
            Throw New ApplicationException( _
                "clsDbProductExpiry.GetDataRow: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)

        End Try

        ' Reached only after a successful query. An exception leaves the method through the Catch
        ' instead.
        Return drItem
    End Function

    ' "ProductExpiry" table -> "clsDsProductExpiry" and "clsDtProductExpiry" class
    ' Selects one record from table using passed parameters.
    '       Pass parameters into this method as needed to refine your search.
    '       Do not add parameters other than those that correespond to table
    '       columns.
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrProductExpiry
        ' Nothing is the result when no row matches the built filter.
        Dim drItem As clsDrProductExpiry = Nothing

        Try
            Dim strSQL As String
            ' Collects one equality test per parameter. The tests are joined with AND, so every
            ' condition must hold.
            Dim aryWhere As New List(Of String)
            Dim spParameter As SqlParameter

            strSQL = _
                "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] " & _
                "FROM [ProductExpiry]"

            ' Each parameter name doubles as the column name. For example, "@fldPackageCode"
            ' produces "[fldPackageCode] = @fldPackageCode". Adding "@fldProductFresh" as well
            ' yields "WHERE [fldPackageCode] = @fldPackageCode AND [fldProductFresh] =
            ' @fldProductFresh".
            For Each spParameter In aspParams
                ' A name without the leading @ is rejected before any connection is opened. This
                ' exception is itself caught below and rewrapped.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Trim removes @ from both ends of the name, leaving the bare column name that is
                ' placed inside brackets.
                aryWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            ' An empty ParamArray adds no WHERE, so the query reads the whole table and the first
            ' row returned comes back.
            If aryWhere.Count > 0 Then
                ' Join places " AND " only between tests, so a single parameter gives one test
                ' with no AND.
                strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
                cnSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, cnSelect)
                    cmSelect.CommandTimeout = 30
                    ' The caller's SqlParameter objects, with their values and types, are attached
                    ' to the command, so the placeholders in the WHERE text are bound to them by
                    ' name.
                    cmSelect.Parameters.AddRange(aspParams)

                    Using daSelect As New SqlDataAdapter(cmSelect)
                        Using dtSelect As New clsDtProductExpiry
                            daSelect.Fill(dtSelect)
                            If dtSelect.Rows.Count > 0 Then
                                ' Only the first matching row is returned, and any further matches
                                ' are ignored.
                                drItem = dtSelect.Rows(0)
                            End If
                        End Using
                    End Using

                End Using
                cnSelect.Close()
            End Using

        Catch tx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Also covers a Nothing element in aspParams, whose ParameterName access fails inside
            ' the loop.
            Throw New ApplicationException( _
                "clsDbProductExpiry.GetDataRow: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
        End Try

        Return drItem
    End Function

    ' "ProductExpiry" table -> "clsDsProductExpiry" and "clsDtProductExpiry" class
    ' Works just like GetDataRow, except that we use the LIKE operator when
    '       creating the where clause.
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrProductExpiry
        Dim drItem As clsDrProductExpiry = Nothing

        Try
            Dim strSQL As String
            Dim aryWhere As New List(Of String)
            Dim spParameter As SqlParameter

            strSQL = _
                "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] " & _
                "FROM [ProductExpiry]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Only String values use LIKE, so % and _ inside them act as wildcards. Boolean
                ' and other values use =, and so do DBNull and Nothing because neither is a
                ' String. For example, "@fldProductCode" set to "AB%" gives "[fldProductCode] LIKE
                ' @fldProductCode", while "@fldProductFresh" set to True gives "[fldProductFresh]
                ' = @fldProductFresh".
                If TypeOf spParameter.Value Is String Then
                    aryWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    aryWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            ' With no parameters the query is unfiltered, just as in GetDataRow.
            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
                cnSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, cnSelect)
                    cmSelect.CommandTimeout = 30
                    ' The LIKE pattern is supplied as a parameter value and is bound the same way
                    ' as an equality value; it is never joined into the SQL text.
                    cmSelect.Parameters.AddRange(aspParams)

                    Using daSelect As New SqlDataAdapter(cmSelect)
                        Using dtSelect As New clsDtProductExpiry
                            daSelect.Fill(dtSelect)
                            If dtSelect.Rows.Count > 0 Then
                                ' Only the first matching row is kept. A wildcard pattern can
                                ' match several rows, and no ORDER BY fixes which of them comes
                                ' first.
                                drItem = dtSelect.Rows(0)
                            End If
                        End Using
                    End Using

                End Using
                cnSelect.Close()
            End Using

        Catch tx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProductExpiry.GetDataRow: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
        End Try

        Return drItem
    End Function

    ' "ProductExpiry" table -> "clsDsProductExpiry" and "clsDtProductExpiry" class
    ' Selects one record from table using primary key field(s).
    '       Pass only   primary key fields into this method.
    Friend Shared Function GetDataRow(ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String) As clsDrProductExpiry
        Dim drItem As clsDrProductExpiry = Nothing

        Try
            Dim strSQL As String

            ' All three key columns are matched against fixed placeholders, so only rows with this
            ' exact product code, freshness flag and package code are read.
            strSQL = _
                "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] " & _
                "FROM [ProductExpiry] " & _
                "WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

            Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
                cnSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, cnSelect)
                    cmSelect.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET value. The strings become
                    ' NVarChar and the Boolean becomes Bit, so True matches 1 and False matches 0.
                    cmSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    cmSelect.Parameters.AddWithValue("@fldProductFresh", blnfldProductFresh)
                    ' A Nothing string leaves its parameter without a value. SqlClient then fails
                    ' the command, and that failure surfaces as the wrapped ApplicationException.
                    cmSelect.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)

                    Using daSelect As New SqlDataAdapter(cmSelect)
                        Using dtSelect As New clsDtProductExpiry
                            daSelect.Fill(dtSelect)
                            If dtSelect.Rows.Count > 0 Then
                                ' Zero matches return Nothing. If several rows carry the same
                                ' three values, the first one returned wins.
                                drItem = dtSelect.Rows(0)
                            End If
                        End Using
                    End Using

                End Using
                cnSelect.Close()
            End Using

        Catch tx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProductExpiry.GetDataRow: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
        End Try

        Return drItem
    End Function

    ' "ProductExpiry" table -> "clsDsProductExpiry" and "clsDtProductExpiry" class
    ' Selects multiple records from table. No parameters.
    '       Use this as a canned query.
    Friend Shared Function GetDataTable() As clsDtProductExpiry
        ' Declared without a value and assigned inside the adapter block just before Fill. Only a
        ' completed Fill reaches the Return.
        Dim dtSelect As clsDtProductExpiry

        Try
            Dim strSQL As String

            strSQL = _
                "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] " & _
                "FROM [ProductExpiry]"

            Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
                cnSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, cnSelect)
                    cmSelect.CommandTimeout = 30

                    Using daSelect As New SqlDataAdapter(cmSelect)
                        ' Unlike in GetDataRow, the table is not in a Using block, because it is
                        ' the result handed to the caller, who then owns it.
                        dtSelect = New clsDtProductExpiry
                        ' Fill adds every row of the table. An empty ProductExpiry yields an empty
                        ' table, not Nothing.
                        daSelect.Fill(dtSelect)
                    End Using

                End Using
                cnSelect.Close()
            End Using

        Catch tx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProductExpiry.GetDataTable: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
        End Try

        ' A successful call always returns an object here, because the table is created before
        ' Fill runs.
        Return dtSelect
    End Function

    ' "ProductExpiry" table -> "clsDsProductExpiry" and "clsDtProductExpiry" class
    ' Selects multiple records from table. No parameters.
    '       Use this as a canned query.
    '       Overload that allows you to pass in a sort field(s)
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtProductExpiry
        Dim dtSelect As clsDtProductExpiry

        Try
            Dim strSQL As String

            ' CheckOrderBy validates the sort text while this string is built, so an invalid
            ' expression throws before any connection opens.
            strSQL = _
                "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] " & _
                "FROM [ProductExpiry] " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
                cnSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, cnSelect)
                    cmSelect.CommandTimeout = 30

                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dtSelect = New clsDtProductExpiry
                        ' Rows arrive in the order given by the validated ORDER BY.
                        daSelect.Fill(dtSelect)
                    End Using

                End Using
                cnSelect.Close()
            End Using

        Catch tx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProductExpiry.GetDataTable: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
        End Try

        Return dtSelect
    End Function

    ' "ProductExpiry" table -> "clsDsProductExpiry" and "clsDtProductExpiry" class
    ' Selects multiple records from table using passed parameters.
    '       Pass parameters into this method as needed to refine your search.
    '       Do not add parameters other than those that correespond to table
    '       columns.
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtProductExpiry
        Dim dtSelect As clsDtProductExpiry

        Try
            Dim strSQL As String
            Dim aryWhere As New List(Of String)
            Dim spParameter As SqlParameter

            strSQL = _
                "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] " & _
                "FROM [ProductExpiry]"

            ' Builds the filter the same way as GetDataRow: "@fldProductCode" becomes
            ' "[fldProductCode] = @fldProductCode", and the tests are joined with AND.
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                aryWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            ' No parameters means no WHERE, so every row of the table is returned.
            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
                cnSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, cnSelect)
                    cmSelect.CommandTimeout = 30
                    ' Binds the caller's parameter objects to the placeholders written into the
                    ' WHERE text.
                    cmSelect.Parameters.AddRange(aspParams)

                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dtSelect = New clsDtProductExpiry
                        ' Every matching row is kept, in whatever order the server returns them.
                        daSelect.Fill(dtSelect)
                    End Using

                End Using
                cnSelect.Close()
            End Using

        Catch tx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProductExpiry.GetDataTable: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
        End Try

        Return dtSelect
    End Function

    ' "ProductExpiry" table -> "clsDsProductExpiry" and "clsDtProductExpiry" class
    ' Selects multiple records from table using passed parameters.
    '       Pass parameters into this method as needed to refine your search.
    '       Do not add parameters other than those that correespond to table
    '       columns.
    '       Overload that allows you to pass in a sort field(s)
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductExpiry
        Dim dtSelect As clsDtProductExpiry

        Try
            Dim strSQL As String
            Dim aryWhere As New List(Of String)
            Dim spParameter As SqlParameter

            strSQL = _
                "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] " & _
                "FROM [ProductExpiry]"

            ' A name check and equality test are built per parameter, exactly as in the unsorted
            ' overload.
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                aryWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            ' SQL requires ORDER BY after WHERE, so it is appended only once the filter is
            ' complete. The leading space separates it from the last condition, or from "FROM
            ' [ProductExpiry]" when there are no parameters.
            strSQL &= _
                " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
                cnSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, cnSelect)
                    cmSelect.CommandTimeout = 30
                    ' Parameters are bound after the full text, including ORDER BY, is in place.
                    ' The sort text itself uses no placeholders.
                    cmSelect.Parameters.AddRange(aspParams)

                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dtSelect = New clsDtProductExpiry
                        ' Matching rows fill the new table in the requested sort order.
                        daSelect.Fill(dtSelect)
                    End Using

                End Using
                cnSelect.Close()
            End Using

        Catch tx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProductExpiry.GetDataTable: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
        End Try

        Return dtSelect
    End Function

    ' "ProductExpiry" table -> "clsDsProductExpiry" and "clsDtProductExpiry" class
    ' Works just like GetDataTable, except that we use the LIKE operator when
    '       creating the where clause.
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtProductExpiry
        Dim dtSelect As clsDtProductExpiry

        Try
            Dim strSQL As String
            Dim aryWhere As New List(Of String)
            Dim spParameter As SqlParameter

            strSQL = _
                "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] " & _
                "FROM [ProductExpiry]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' String values match by LIKE and others by =. For example, "@fldPackageCode" set
                ' to "P_" matches any two-character package code starting with P, because _ is a
                ' single-character wildcard.
                If TypeOf spParameter.Value Is String Then
                    aryWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    aryWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            ' An empty ParamArray leaves the query unfiltered, so every row is returned.
            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
                cnSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, cnSelect)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)

                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dtSelect = New clsDtProductExpiry
                        ' All matching rows are returned, and no match gives an empty table.
                        daSelect.Fill(dtSelect)
                    End Using

                End Using
                cnSelect.Close()
            End Using

        Catch tx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProductExpiry.GetDataTable: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
        End Try

        Return dtSelect
    End Function

    ' "ProductExpiry" table -> "clsDsProductExpiry" and "clsDtProductExpiry" class
    ' Works just like GetDataTable, except that we use the LIKE operator when
    '       creating the where clause.
    '       Overload that allows you to pass in a sort field(s)
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductExpiry
        Dim dtSelect As clsDtProductExpiry

        Try
            Dim strSQL As String
            Dim aryWhere As New List(Of String)
            Dim spParameter As SqlParameter

            strSQL = _
                "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] " & _
                "FROM [ProductExpiry]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Chooses the operator per parameter as in GetDataTableLike: String values get
                ' LIKE and everything else gets =.
                If TypeOf spParameter.Value Is String Then
                    aryWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    aryWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            ' Appended after the LIKE and = filter, so the statement reads SELECT, FROM, WHERE and
            ' then ORDER BY.
            strSQL &= _
                " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
                cnSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, cnSelect)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)

                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dtSelect = New clsDtProductExpiry
                        ' Rows matching every pattern arrive in the validated sort order.
                        daSelect.Fill(dtSelect)
                    End Using

                End Using
                cnSelect.Close()
            End Using

        Catch tx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProductExpiry.GetDataTable: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
        End Try

        Return dtSelect
    End Function

    ' "ProductExpiry" table -> "clsDsProductExpiry" and "clsDtProductExpiry" class
    ' Selects multiple records from table using the primary key fields
    '       Pass in the primary key fields as parameters.
    Friend Shared Function GetDataTable(ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String) As clsDtProductExpiry
        Dim dtSelect As clsDtProductExpiry

        Try
            Dim strSQL As String

            ' The WHERE on all three key columns is fixed text, and only the three bound values
            ' vary between calls.
            strSQL = _
                "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] " & _
                "FROM [ProductExpiry] " & _
                "WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

            Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
                cnSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, cnSelect)
                    cmSelect.CommandTimeout = 30
                    ' Types are inferred by AddWithValue as in the key overload of GetDataRow. A
                    ' Nothing string again leaves its parameter unset and fails the command.
                    cmSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    cmSelect.Parameters.AddWithValue("@fldProductFresh", blnfldProductFresh)
                    cmSelect.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)

                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dtSelect = New clsDtProductExpiry
                        ' The returned table holds the matching rows, or none.
                        daSelect.Fill(dtSelect)
                    End Using

                End Using
                cnSelect.Close()
            End Using

        Catch tx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProductExpiry.GetDataTable: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
        End Try

        Return dtSelect
    End Function

    ' "ProductExpiry" table -> "clsDsProductExpiry" and "clsDtProductExpiry" class
    ' Selects multiple records from table using the primary key fields
    '       Pass in the primary key fields as parameters.
    '       Overload that allows you to pass in a sort field(s)
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String) As clsDtProductExpiry
        Dim dtSelect As clsDtProductExpiry

        Try
            Dim strSQL As String

            ' The ORDER BY follows the fixed WHERE after a single space. CheckOrderBy validates
            ' the sort text while this string is built, before the connection opens.
            strSQL = _
                "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] " & _
                "FROM [ProductExpiry] " & _
                "WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
                cnSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, cnSelect)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    cmSelect.Parameters.AddWithValue("@fldProductFresh", blnfldProductFresh)
                    cmSelect.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)

                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dtSelect = New clsDtProductExpiry
                        ' Rows with the given key values arrive in the requested order.
                        daSelect.Fill(dtSelect)
                    End Using

                End Using
                cnSelect.Close()
            End Using

        Catch tx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProductExpiry.GetDataTable: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
        End Try

        Return dtSelect
    End Function

    ' "ProductExpiry" table -> "clsDsProductExpiry" and "clsDtProductExpiry" class
    ' Selects multiple records from table. No parameters.
    '       Use this as a canned query.
    Friend Shared Function GetDataSet() As clsDsProductExpiry
        ' Created inside the adapter block and returned to the caller, so it is not disposed here.
        Dim dsSelect As clsDsProductExpiry

        Try
            Dim strSQL As String

            strSQL = _
                "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] " & _
                "FROM [ProductExpiry]"

            Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
                cnSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, cnSelect)
                    cmSelect.CommandTimeout = 30

                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dsSelect = New clsDsProductExpiry
                        ' The second argument names the table that receives the rows, so callers
                        ' find them under dsSelect.Tables("ProductExpiry"). If the data set
                        ' already defines a table of that name, Fill loads into it; otherwise the
                        ' adapter creates one.
                        daSelect.Fill(dsSelect, "ProductExpiry")
                    End Using

                End Using
                cnSelect.Close()
            End Using

        Catch tx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
        End Try

        Return dsSelect
    End Function

    ' "ProductExpiry" table -> "clsDsProductExpiry" and "clsDtProductExpiry" class
    ' Selects multiple records from table. No parameters.
    '       Use this as a canned query.
    '       Overload that allows you to pass in a sort field(s)
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsProductExpiry
        Dim dsSelect As clsDsProductExpiry

        Try
            Dim strSQL As String

            ' CheckOrderBy validates the sort text while the query is built, so a bad expression
            ' never reaches the server.
            strSQL = _
                "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] " & _
                "FROM [ProductExpiry] " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
                cnSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, cnSelect)
                    cmSelect.CommandTimeout = 30

                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dsSelect = New clsDsProductExpiry
                        ' Rows go into the "ProductExpiry" table of the data set in the sorted
                        ' order.
                        daSelect.Fill(dsSelect, "ProductExpiry")
                    End Using

                End Using
                cnSelect.Close()
            End Using

        Catch tx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
        End Try

        Return dsSelect
    End Function

    ' "ProductExpiry" table -> "clsDsProductExpiry" and "clsDtProductExpiry" class
    ' Selects multiple records from table using passed parameters.
    '       Pass parameters into this method as needed to refine your search.
    '       Do not add parameters other than those that correespond to table
    '       columns.
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductExpiry
        Dim dsSelect As clsDsProductExpiry

        Try
            Dim strSQL As String
            Dim aryWhere As New List(Of String)
            Dim spParameter As SqlParameter

            strSQL = _
                "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] " & _
                "FROM [ProductExpiry]"

            ' Each parameter must start with @ and adds one equality test on the column named by
            ' the rest of its name.
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                aryWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            ' With no parameters every row is loaded into the data set.
            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
                cnSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, cnSelect)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)

                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dsSelect = New clsDsProductExpiry
                        ' Matching rows are loaded under the "ProductExpiry" table name, as in the
                        ' unfiltered GetDataSet.
                        daSelect.Fill(dsSelect, "ProductExpiry")
                    End Using

                End Using
                cnSelect.Close()
            End Using

        Catch tx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & ex.Message, ex)
        End Try

        Return dsSelect
    End Function

    ' Accepts only column names, brackets, dots, commas and spaces (ASC/DESC) in a sort clause.
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' The pattern allows only column names, each with an optional ASC or DESC.
        ' "[fldProductCode] DESC, fldPackageCode" passes, but any text containing a semicolon,
        ' quote, dash or parenthesis is rejected before it is joined into the SQL text.
        If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Nothing skips the pattern test, since Regex.IsMatch rejects a null input with
            ' ArgumentNullException. Any other text that fails the pattern lands here. The calling
            ' method's Try catches this exception, so the caller receives it wrapped in that
            ' method's ApplicationException with this message appended.
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
        ' Only text that passed the check, or Nothing, reaches OrderByTerm. Its result is joined
        ' directly after ORDER BY in the calling query.
        Return OrderByTerm(strOrderBy)
    End Function

End Class
