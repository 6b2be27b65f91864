' Reads rows of the ProductLocation table over a connection the caller owns, into either the typed
' table clsDtProductLocation or the typed dataset clsDsProductLocation. Every function builds one
' SELECT of the same three columns. Depending on the overload, it adds a WHERE clause built from
' parameter names or from a single ID, and an ORDER BY made by OrderByTerm. It then hands the
' command to an SqlDataAdapter, whose Fill runs the query, opening the connection if it is closed
' and leaving it as it found it. Any failure other than a thread abort reaches the caller as an
' ApplicationException that keeps the original exception as InnerException.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductLocation

#Region "Select"

    ' Return a complete table
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtProductLocation
        ' There is no WHERE clause, so every row of ProductLocation comes back. An empty table
        ' gives an empty clsDtProductLocation, not Nothing.
        Try
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] " &
                "FROM [ProductLocation]"

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)
                ' The timeout is in seconds and limits how long this one command may run inside
                ' Fill. Every reader in this class uses the same 30.
                cmdSql.CommandTimeout = 30
                Using adTable As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' Instantiate the typed table and fill it
                    GetDataTable = New clsDtProductLocation
                    ' Fill matches result column names to the typed table's columns. Assigning the
                    ' function name before filling makes the filled object the return value
                    ' without a separate Return.
                    adTable.Fill(GetDataTable)
                End Using
            End Using
        Catch Threadex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged so they keep their own type and are not wrapped
            ' like the errors caught below.
            Throw
        Catch ex As Exception
            ' The wrapper adds the method and table name to the message and keeps the provider
            ' exception as InnerException, so callers that catch ApplicationException can still
            ' reach the SQL error details.
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try
    End Function

    ' Return a complete table sorted
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtProductLocation

        ' Building the SQL inside the Try means an exception from OrderByTerm is also wrapped as
        ' ApplicationException.
        Try
            ' strOrderBy is placed verbatim after ORDER BY, so it must be a list of this
            ' table's columns with optional ASC or DESC. An empty value leaves the rows
            ' unsorted.
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] " &
                "FROM [ProductLocation] " &
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 30
                Using adTable As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' Instantiate the typed table and fill it
                    GetDataTableSort = New clsDtProductLocation
                    ' Rows reach the typed table in the order the server returns them. That order
                    ' comes only from the ORDER BY, because the typed table does no sorting of its
                    ' own.
                    adTable.Fill(GetDataTableSort)
                End Using
            End Using
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ' Return a filtered table
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtProductLocation

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            ' Holds one condition per parameter. They are joined with AND, so each added parameter
            ' narrows the result.
            Dim strWhere As New List(Of String)

            strSql = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] " &
                "FROM [ProductLocation]"

            ' Each parameter name serves as both the column name and the placeholder, so a value
            ' is never spliced into the SQL text. A name that does not match a column fails on the
            ' server and comes back wrapped below.
            For Each spParam In aspParams
                ' The parameter name must be the column name with a leading "@"
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' from both ends of the name. For example,
                ' '@fldProductLocationActive' gives '[fldProductLocationActive] =
                ' @fldProductLocationActive'.
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            ' With no parameters the WHERE is left out and the whole table is read. Two parameters
            ' give 'WHERE [a] = @a AND [b] = @b'.
            If 0 < strWhere.Count Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 30
                ' The placeholders in the text came from these same objects, so every name in the
                ' SQL has a value. An SqlParameter can belong to only one command's collection at
                ' a time, so callers should pass new parameter objects on each call.
                cmdSql.Parameters.AddRange(aspParams)
                Using adTable As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' Instantiate the typed table and fill it
                    GetDataTable = New clsDtProductLocation
                    ' If no row meets every condition, the result is an empty typed table, not
                    ' Nothing.
                    adTable.Fill(GetDataTable)
                End Using
            End Using
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ' Return a filtered table sorted
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtProductLocation

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            ' The conditions are built exactly as in the filtered GetDataTable, with '=' for every
            ' parameter whatever its value type.
            Dim strWhere As New List(Of String)

            strSql = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] " &
                "FROM [ProductLocation]"

            For Each spParam In aspParams
                ' The parameter name must be the column name with a leading "@"
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            ' The WHERE has to be complete before ORDER BY is appended, because SQL requires WHERE
            ' to come before ORDER BY.
            If 0 < strWhere.Count Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

            ' strOrderBy goes into the SQL as raw text after the WHERE clause and is never
            ' passed as a parameter. It must be a valid ORDER BY list such as
            ' "[fldProductLocationDescription] ASC".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 30
                ' The parameters are attached only after the full text, including the ORDER BY,
                ' has been built. The ORDER BY text adds no placeholders of its own.
                cmdSql.Parameters.AddRange(aspParams)
                Using adTable As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' Instantiate the typed table and fill it
                    GetDataTableSort = New clsDtProductLocation
                    adTable.Fill(GetDataTableSort)
                End Using
            End Using
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ' Return a filtered table (wildcards)
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtProductLocation

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strSql = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] " &
                "FROM [ProductLocation]"

            For Each spParam In aspParams
                ' The parameter name must be the column name with a leading "@"
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only a parameter whose Value is a String uses LIKE, and the caller supplies any
                ' wildcards. For example, '%Bay%' matches 'North Bay 2', while 'Bay' with no
                ' wildcard matches only 'Bay', apart from pattern characters such as '_' inside
                ' the value.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A Value that is a number, a Boolean, Nothing or DBNull is not a String, so
                    ' it gets an exact '=' comparison. For example, @fldProductLocationActive =
                    ' True can sit beside a LIKE term on the description.
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If 0 < strWhere.Count Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 30
                ' The parameter values go to the server unchanged. Wildcards work only because the
                ' values are bound to LIKE placeholders, not because this code alters them.
                cmdSql.Parameters.AddRange(aspParams)
                Using adTable As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' Instantiate the typed table and fill it
                    GetDataTableLike = New clsDtProductLocation
                    adTable.Fill(GetDataTableLike)
                End Using
            End Using
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ' Return a filtered table (wildcards) sorted
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtProductLocation

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strSql = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] " &
                "FROM [ProductLocation]"

            For Each spParam In aspParams
                ' The parameter name must be the column name with a leading "@"
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If 0 < strWhere.Count Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

            ' Sorting follows the filter. The choice between LIKE and '=' for each parameter is
            ' made above, in the same way as GetDataTableLike.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 30
                ' As in the other filtered readers, each placeholder in the text came from one of
                ' these parameters, so the text and the collection always match.
                cmdSql.Parameters.AddRange(aspParams)
                Using adTable As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' Instantiate the typed table and fill it
                    GetDataTableLikeSort = New clsDtProductLocation
                    adTable.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ' Return a single record datatable
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal lngfldProductLocationID As Int64) As clsDtProductLocation

        Try
            ' The ID reaches the query only as the bound parameter, never as part of the SQL
            ' string.
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] " &
                "FROM [ProductLocation] " &
                "WHERE [fldProductLocationID] = @fldProductLocationID"

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Int64 argument, which maps to bigint.
                cmdSql.Parameters.AddWithValue("@fldProductLocationID", lngfldProductLocationID)
                Using adTable As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' Instantiate the typed table and fill it
                    GetDataTable = New clsDtProductLocation
                    ' An ID with no row gives an empty table, not Nothing or an error. Callers
                    ' must check Rows.Count before reading a row.
                    adTable.Fill(GetDataTable)
                End Using
            End Using
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ' Return a single record sorted datatable
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal lngfldProductLocationID As Int64) As clsDtProductLocation

        Try
            ' The ORDER BY only reorders rows that share this ID. With a single row it has no
            ' visible effect, but the text from OrderByTerm must still be valid SQL or the query
            ' fails.
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] " &
                "FROM [ProductLocation] " &
                "WHERE [fldProductLocationID] = @fldProductLocationID " &
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 30
                cmdSql.Parameters.AddWithValue("@fldProductLocationID", lngfldProductLocationID)
                Using adTable As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' Instantiate the typed table and fill it
                    GetDataTableSort = New clsDtProductLocation
                    ' The sort order has meaning only if more than one row carries the same ID.
                    adTable.Fill(GetDataTableSort)
                End Using
            End Using
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ' Return a complete dataset
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsProductLocation

        Try
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] " &
                "FROM [ProductLocation]"

            ' This builds the same whole-table query as GetDataTable, but the result goes into the
            ' typed dataset instead of a bare table.
            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 30
                Using adDataSet As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' Instantiate the typed dataset and fill it
                    GetDataSet = New clsDsProductLocation
                    ' The table name argument makes Fill put the rows into the dataset table
                    ' called ProductLocation, creating it if the dataset has none. It must match
                    ' the typed dataset's own table name for the typed members to see the rows.
                    adDataSet.Fill(GetDataSet, "ProductLocation")
                End Using
            End Using
        Catch Threadex As System.Threading.ThreadAbortException
            ' As in the table readers, thread aborts pass through unchanged and only other
            ' exceptions are wrapped.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try
    End Function

    ' Return a complete sorted dataset
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsProductLocation

        Try
            ' The ORDER BY text is placed directly after FROM because this overload has no WHERE.
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] " &
                "FROM [ProductLocation] " &
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 30
                Using adDataSet As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' Instantiate the typed dataset and fill it
                    GetDataSetSort = New clsDsProductLocation
                    ' The rows go into the ProductLocation table of the dataset in the server's
                    ' sorted order.
                    adDataSet.Fill(GetDataSetSort, "ProductLocation")
                End Using
            End Using
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try
    End Function

    ' Return a filtered dataset
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLocation

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            ' This holds the same AND-joined conditions as the filtered table reader, one '=' term
            ' for each parameter.
            Dim strWhere As New List(Of String)

            strSql = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] " &
                "FROM [ProductLocation]"

            For Each spParam In aspParams
                ' The parameter name must be the column name with a leading "@"
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The name, with its '@' removed, becomes the bracketed column, and the same name
                ' is reused as the placeholder.
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            ' An empty parameter array leaves out the WHERE, so every row is returned in the
            ' dataset.
            If 0 < strWhere.Count Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 30
                ' The parameters are bound after the text is final. If any of them already belongs
                ' to another command's collection, AddRange throws, and that exception comes back
                ' wrapped below.
                cmdSql.Parameters.AddRange(aspParams)
                Using adDataSet As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' Instantiate the typed dataset and fill it
                    GetDataSet = New clsDsProductLocation
                    ' If nothing matches, the dataset's ProductLocation table is empty rather than
                    ' missing.
                    adDataSet.Fill(GetDataSet, "ProductLocation")
                End Using
            End Using
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ' Return a filtered sorted dataset
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLocation

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strSql = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] " &
                "FROM [ProductLocation]"

            For Each spParam In aspParams
                ' The parameter name must be the column name with a leading "@"
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' These conditions are all '=' terms, even for string values. Only the Like
                ' overloads switch to LIKE.
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            If 0 < strWhere.Count Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

            ' ORDER BY comes after the optional WHERE, so filtering happens before sorting.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 30
                cmdSql.Parameters.AddRange(aspParams)
                Using adDataSet As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' Instantiate the typed dataset and fill it
                    GetDataSetSort = New clsDsProductLocation
                    ' The sorted, filtered rows go into the ProductLocation table of the new
                    ' dataset.
                    adDataSet.Fill(GetDataSetSort, "ProductLocation")
                End Using
            End Using
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ' Return a filtered dataset (wildcards)
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLocation

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strSql = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] " &
                "FROM [ProductLocation]"

            For Each spParam In aspParams
                ' The parameter name must be the column name with a leading "@"
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A String value gives a LIKE term with whatever wildcards the caller put in the
                ' value, and any other value type gives '='. This is the same rule as
                ' GetDataTableLike.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            ' Mixed terms are still joined with AND. For example, '%Dock%' on the description
            ' together with True on the active column returns only active rows whose description
            ' contains 'Dock'.
            If 0 < strWhere.Count Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 30
                cmdSql.Parameters.AddRange(aspParams)
                Using adDataSet As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' Instantiate the typed dataset and fill it
                    GetDataSetLike = New clsDsProductLocation
                    ' The result is the typed dataset, with the rows in its ProductLocation table.
                    adDataSet.Fill(GetDataSetLike, "ProductLocation")
                End Using
            End Using
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ' Return a filtered sorted dataset (wildcards)
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLocation

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strSql = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] " &
                "FROM [ProductLocation]"

            For Each spParam In aspParams
                ' The parameter name must be the column name with a leading "@"
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' This is the same LIKE choice for String values as GetDataSetLike, followed
                    ' by a sort.
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If 0 < strWhere.Count Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

            ' OrderByTerm's text is placed after the WHERE, as in the other sorted filtered
            ' readers.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 30
                cmdSql.Parameters.AddRange(aspParams)
                Using adDataSet As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' Instantiate the typed dataset and fill it
                    GetDataSetLikeSort = New clsDsProductLocation
                    ' The rows are filled in the server's sorted order after the LIKE and '='
                    ' filters have been applied.
                    adDataSet.Fill(GetDataSetLikeSort, "ProductLocation")
                End Using
            End Using
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ' Return a single record dataset
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
            ByVal lngfldProductLocationID As Int64) As clsDsProductLocation

        Try
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] " &
                "FROM [ProductLocation] " &
                "WHERE [fldProductLocationID] = @fldProductLocationID"

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 30
                ' The ID is bound as a bigint parameter, so its value never becomes part of the
                ' SQL text.
                cmdSql.Parameters.AddWithValue("@fldProductLocationID", lngfldProductLocationID)
                Using adDataSet As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' Instantiate the typed dataset and fill it
                    GetDataSet = New clsDsProductLocation
                    ' An ID with no row gives a dataset whose ProductLocation table has no rows.
                    adDataSet.Fill(GetDataSet, "ProductLocation")
                End Using
            End Using
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ' Return a single record sorted dataset
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal lngfldProductLocationID As Int64) As clsDsProductLocation

        Try
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] " &
                "FROM [ProductLocation] " &
                "WHERE [fldProductLocationID] = @fldProductLocationID " &
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 30
                ' This binds the ID in the same way as the unsorted single-record dataset reader.
                ' The ORDER BY affects only rows that share this ID.
                cmdSql.Parameters.AddWithValue("@fldProductLocationID", lngfldProductLocationID)
                Using adDataSet As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' Instantiate the typed dataset and fill it
                    GetDataSetSort = New clsDsProductLocation
                    adDataSet.Fill(GetDataSetSort, "ProductLocation")
                End Using
            End Using
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Runs the same query as the single-record GetDataSet overload and returns the typed dataset.
    ''' Only the method name in its error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
            ByVal lngfldProductLocationID As Int64) As clsDsProductLocation

        ' Return the typed dataset containing the record
        Try
            Dim strSql As String = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] " &
                "FROM [ProductLocation] " &
                "WHERE [fldProductLocationID] = @fldProductLocationID"

            Using cmdSql As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdSql.CommandTimeout = 30
                ' The ID is passed as an Int64 parameter, which AddWithValue maps to bigint.
                cmdSql.Parameters.AddWithValue("@fldProductLocationID", lngfldProductLocationID)
                Using adDataSet As SqlDataAdapter = New SqlDataAdapter(cmdSql)
                    ' Instantiate the typed dataset and fill it
                    GetRecord = New clsDsProductLocation
                    ' A missing ID gives an empty ProductLocation table rather than Nothing, so
                    ' callers must check the row count before reading the record.
                    adDataSet.Fill(GetRecord, "ProductLocation")
                End Using
            End Using
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetRecord: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

#End Region

End Class
