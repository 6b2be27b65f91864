' Reads rows of the CustomerOEMProduct table through a connection and transaction supplied by the
' caller, and returns them as a single typed row, a typed table or a typed data set. Every method
' builds the same eleven-column SELECT and may add a WHERE clause and an ORDER BY term from
' OrderByTerm. Each runs the query through an SqlDataAdapter with a 30-second timeout and disposes
' the command and adapter before it returns. Filters come either from the two key values, bound as
' @fldCustomerOEMID and @fldProductCode, or from a ParamArray of SqlParameter objects whose names
' also serve as column names. Nothing here commits or rolls back the transaction, and every
' failure except a thread abort reaches the caller as an ApplicationException that wraps the
' original error.
Imports System
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbCustomerOEMProduct


    ''' <summary>
    ''' Retrieve a single CustomerOEMProduct instance matching the passed parameter values.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="lngfldCustomerOEMID">Table primary key field. Nullable.</param>
    ''' <param name="strfldProductCode">Table primary key field. Nullable.</param>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal lngfldCustomerOEMID As Int64, ByVal strfldProductCode As string) As clsDbCustomerOEMProduct.clsDrCustomerOEMProduct
        ' dr starts as Nothing, so a key pair with no matching row makes the method return Nothing
        ' instead of raising an error; callers must test for Nothing before they use the row.
        Dim dr As clsDbCustomerOEMProduct.clsDrCustomerOEMProduct = Nothing

        Try
            ' The WHERE clause tests both key columns together, so for example ID 7 with code
            ' "A100" selects only rows that hold that exact pair.
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldCustomerOEMID], " & _
                    "[fldProductCode], " & _
                    "[fldCustomerOEMProductPrice], " & _
                    "[fldCustomerOEMProductITemsPack], " & _
                    "[fldCustomerOEMProductLabel1], " & _
                    "[fldCustomerOEMProductLabel1Name], " & _
                    "[fldCustomerOEMProductLabel2], " & _
                    "[fldCustomerOEMProductLabel2Name], " & _
                    "[fldCustomerOEMProductLabel3], " & _
                    "[fldCustomerOEMProductLabel3Name], " & _
                    "[fldCustomerOEMProductAltDescription] " & _
                "FROM [CustomerOEMProduct] " & _
                "WHERE [fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode"
            ' Passing stTransaction enlists the command in the caller's transaction, which
            ' SqlClient requires while the connection has a pending local transaction; the read
            ' can then also see rows that the same transaction has written but not yet committed.
            Using sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds. A query that runs longer raises an SqlException,
                ' which the general Catch below wraps like any other error.
                sqlCmd.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the .NET value, so the Int64 binds as
                ' bigint and the String binds as nvarchar.
                sqlCmd.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                sqlCmd.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    ' The typed table gives Fill its column layout, which is why the row taken
                    ' from it can be handed back as clsDrCustomerOEMProduct.
                    Using dt As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct = New clsDbCustomerOEMProduct.clsDtCustomerOEMProduct()
                        ' Fill opens the connection itself if it is closed and leaves it as it
                        ' found it; with a live transaction the connection is already open.
                        dApt.Fill(dt)
                        ' Any rows after the first are ignored, so at most one row leaves this
                        ' method.
                        If dt.Rows.Count > 0 Then
                            ' The row is taken while the table is still in scope, and only the row
                            ' is returned to the caller.
                            dr = dt.Rows(0)
                        End If
                    End Using 'dt As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct = New clsDbCustomerOEMProduct.clsDtCustomerOEMProduct()
                End Using 'dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
            End Using 'sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that it is not wrapped, and code
            ' higher up still sees a thread abort rather than an ApplicationException.
            Throw
        Catch ex As Exception
            ' Any other failure, from SQL or elsewhere, becomes an ApplicationException whose
            ' message names this method and the table and appends the original message; the
            ' original stays reachable through InnerException.
            Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataRow: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try

        ' Reached only when nothing was thrown, and holds either the first matching row or
        ' Nothing.
        Return dr
    End Function

    ''' <summary>
    ''' Returns every row of CustomerOEMProduct in whatever order the server yields them. An empty
    ''' table produces a typed table with no rows, never Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
    ) As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct
        ' dt is assigned only inside the Using block. If anything fails earlier, the method
        ' throws, so the Return below never sees dt unset.
        Dim dt As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct

        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldCustomerOEMID], " & _
                    "[fldProductCode], " & _
                    "[fldCustomerOEMProductPrice], " & _
                    "[fldCustomerOEMProductITemsPack], " & _
                    "[fldCustomerOEMProductLabel1], " & _
                    "[fldCustomerOEMProductLabel1Name], " & _
                    "[fldCustomerOEMProductLabel2], " & _
                    "[fldCustomerOEMProductLabel2Name], " & _
                    "[fldCustomerOEMProductLabel3], " & _
                    "[fldCustomerOEMProductLabel3Name], " & _
                    "[fldCustomerOEMProductAltDescription] " & _
                "FROM [CustomerOEMProduct]"

            Using sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30

                Using dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    dt = New clsDbCustomerOEMProduct.clsDtCustomerOEMProduct()
                    ' With no WHERE clause this loads the whole table into memory, so the cost of
                    ' the call grows with the table.
                    dApt.Fill(dt)
                End Using 'dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
            End Using 'sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataTable: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' strOrderBy goes into the SQL text as it stands. It must be valid ORDER BY text over this
    ''' table's columns, e.g. "[fldProductCode] DESC". An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
    ) As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct
        ' The only variable part of this statement is the term OrderByTerm returns for strOrderBy,
        ' and no parameters are bound.
        Dim dt As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct

        Try
            ' ORDER BY sorts on the server, so the typed table receives its rows already in order;
            ' for example "[fldCustomerOEMID], [fldProductCode]" groups rows by ID and then by
            ' code within each ID.
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldCustomerOEMID], " & _
                    "[fldProductCode], " & _
                    "[fldCustomerOEMProductPrice], " & _
                    "[fldCustomerOEMProductITemsPack], " & _
                    "[fldCustomerOEMProductLabel1], " & _
                    "[fldCustomerOEMProductLabel1Name], " & _
                    "[fldCustomerOEMProductLabel2], " & _
                    "[fldCustomerOEMProductLabel2Name], " & _
                    "[fldCustomerOEMProductLabel3], " & _
                    "[fldCustomerOEMProductLabel3Name], " & _
                    "[fldCustomerOEMProductAltDescription] " & _
                "FROM [CustomerOEMProduct] " & _
                "ORDER BY " & _
                    OrderByTerm(strOrderBy)

            Using sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30

                Using dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    dt = New clsDbCustomerOEMProduct.clsDtCustomerOEMProduct()
                    dApt.Fill(dt)
                End Using 'dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
            End Using 'sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message uses the GetDataTable prefix, so log entries from this method read the
            ' same as entries from the unsorted overloads.
            Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataTable: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Filters by equality on any set of columns. Each SqlParameter names one column, and the
    ''' clauses are joined with AND; with no parameters the query has no WHERE clause and returns
    ''' every row.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        , ParamArray ByVal aspParams() As SqlParameter _
    ) As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct
        Dim dt As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            ' astrWhere collects one "[column] = @name" clause per parameter, in the order the
            ' caller passed the parameters.
            Dim astrWhere As List(Of String) = New List(Of String)()

            strSQL = _
                "SELECT " & _
                    "[fldCustomerOEMID], " & _
                    "[fldProductCode], " & _
                    "[fldCustomerOEMProductPrice], " & _
                    "[fldCustomerOEMProductITemsPack], " & _
                    "[fldCustomerOEMProductLabel1], " & _
                    "[fldCustomerOEMProductLabel1Name], " & _
                    "[fldCustomerOEMProductLabel2], " & _
                    "[fldCustomerOEMProductLabel2Name], " & _
                    "[fldCustomerOEMProductLabel3], " & _
                    "[fldCustomerOEMProductLabel3Name], " & _
                    "[fldCustomerOEMProductAltDescription] " & _
                "FROM [CustomerOEMProduct]"

            ' Add a where clause for each parameter passed
            For Each spParam In aspParams
                ' The leading '@' is needed because one name serves two roles: it is the
                ' placeholder in the SQL text, and with '@' removed it is the column name. The
                ' exception thrown here is caught by the general Catch below and wrapped again, so
                ' the caller sees it after the method's message prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' A parameter named "@fldProductCode" adds "[fldProductCode] = @fldProductCode";
                ' Trim strips '@' from both ends of the name.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next 'spParam As SqlParameter In aspParams

            ' The WHERE keyword is skipped when the list is empty, which keeps the SQL valid for a
            ' call with no parameters.
            If astrWhere.Count() > 0 Then
                ' For example, parameters "@fldCustomerOEMID" and "@fldProductCode" give "... FROM
                ' [CustomerOEMProduct] WHERE [fldCustomerOEMID] = @fldCustomerOEMID AND
                ' [fldProductCode] = @fldProductCode". The leading space in " WHERE " is needed
                ' because the SELECT text ends without one.
                strSQL = strSQL & " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            Using sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                ' The caller's own SqlParameter objects are added to this command, so values and
                ' types bind exactly as the caller set them. An SqlParameter can belong to only
                ' one parameter collection at a time.
                sqlCmd.Parameters.AddRange(aspParams)

                Using dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    dt = New clsDbCustomerOEMProduct.clsDtCustomerOEMProduct()
                    dApt.Fill(dt)
                End Using 'dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
            End Using 'sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataTable: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Works like the ParamArray GetDataTable, but appends the ORDER BY term after the filter.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        , ParamArray ByVal aspParams() As SqlParameter _
    ) As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct
        Dim dt As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As List(Of String) = New List(Of String)()

            strSQL = _
                "SELECT " & _
                    "[fldCustomerOEMID], " & _
                    "[fldProductCode], " & _
                    "[fldCustomerOEMProductPrice], " & _
                    "[fldCustomerOEMProductITemsPack], " & _
                    "[fldCustomerOEMProductLabel1], " & _
                    "[fldCustomerOEMProductLabel1Name], " & _
                    "[fldCustomerOEMProductLabel2], " & _
                    "[fldCustomerOEMProductLabel2Name], " & _
                    "[fldCustomerOEMProductLabel3], " & _
                    "[fldCustomerOEMProductLabel3Name], " & _
                    "[fldCustomerOEMProductAltDescription] " & _
                "FROM [CustomerOEMProduct]"

            ' Add a where clause for each parameter passed
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Builds the same equality clause as the unsorted overload, one per parameter.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next 'spParam As SqlParameter In aspParams

            If astrWhere.Count() > 0 Then
                strSQL = strSQL & " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            ' ORDER BY has to follow the WHERE clause, so it is added only after the filter is in
            ' place. With no parameters the text becomes "... FROM [CustomerOEMProduct] ORDER BY "
            ' followed by the term.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                ' The parameters are bound after the SQL text is final; only their names appear in
                ' the text, never their values.
                sqlCmd.Parameters.AddRange(aspParams)

                Using dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    dt = New clsDbCustomerOEMProduct.clsDtCustomerOEMProduct()
                    dApt.Fill(dt)
                End Using 'dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
            End Using 'sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataTable: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Builds the same AND-joined filter, but compares string-valued parameters with LIKE and every
    ''' other value with "=".
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
         ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
         , ParamArray ByVal aspParams() As SqlParameter _
     ) As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct
        Dim dt As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As List(Of String) = New List(Of String)()

            strSQL = _
                "SELECT " & _
                    "[fldCustomerOEMID], " & _
                    "[fldProductCode], " & _
                    "[fldCustomerOEMProductPrice], " & _
                    "[fldCustomerOEMProductITemsPack], " & _
                    "[fldCustomerOEMProductLabel1], " & _
                    "[fldCustomerOEMProductLabel1Name], " & _
                    "[fldCustomerOEMProductLabel2], " & _
                    "[fldCustomerOEMProductLabel2Name], " & _
                    "[fldCustomerOEMProductLabel3], " & _
                    "[fldCustomerOEMProductLabel3Name], " & _
                    "[fldCustomerOEMProductAltDescription] " & _
                "FROM [CustomerOEMProduct]"

            ' Add a where clause for each parameter passed
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The runtime type of Value decides the operator. A String gives LIKE, so the
                ' caller writes any wildcards into the value, for example "A1%" for codes that
                ' start with "A1"; a string with no wildcards behaves much like an equality test.
                ' An Int64, a DBNull or Nothing gives "=".
                If TypeOf (spParam.Value) Is String Then
                    ' For example, "@fldCustomerOEMProductLabel1Name" with the value "%Box%"
                    ' matches every row whose label name contains "Box".
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Values that are not strings, such as an Int64 ID or a decimal price, keep
                    ' exact equality. A DBNull value still compares with "=", which does not match
                    ' NULL columns under the default ANSI_NULLS setting.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next 'spParam As SqlParameter In aspParams

            If astrWhere.Count() > 0 Then
                strSQL = strSQL & " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            Using sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                ' The pattern text travels as a parameter value, so the wildcards are read by LIKE
                ' on the server and never spliced into the SQL.
                sqlCmd.Parameters.AddRange(aspParams)

                Using dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    dt = New clsDbCustomerOEMProduct.clsDtCustomerOEMProduct()
                    dApt.Fill(dt)
                End Using 'dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
            End Using 'sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataTable: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Combines the LIKE-or-equality filter of GetDataTableLike with the ORDER BY term used by the
    ''' sort overloads.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLikeSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
         , ParamArray ByVal aspParams() As SqlParameter _
     ) As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct
        Dim dt As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As List(Of String) = New List(Of String)()

            strSQL = _
                "SELECT " & _
                    "[fldCustomerOEMID], " & _
                    "[fldProductCode], " & _
                    "[fldCustomerOEMProductPrice], " & _
                    "[fldCustomerOEMProductITemsPack], " & _
                    "[fldCustomerOEMProductLabel1], " & _
                    "[fldCustomerOEMProductLabel1Name], " & _
                    "[fldCustomerOEMProductLabel2], " & _
                    "[fldCustomerOEMProductLabel2Name], " & _
                    "[fldCustomerOEMProductLabel3], " & _
                    "[fldCustomerOEMProductLabel3Name], " & _
                    "[fldCustomerOEMProductAltDescription] " & _
                "FROM [CustomerOEMProduct]"

            ' Add a where clause for each parameter passed
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The same type test is applied to each parameter, so one call can mix pattern and
                ' exact filters, such as a string code pattern with an Int64 ID.
                If TypeOf (spParam.Value) Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next 'spParam As SqlParameter In aspParams

            If astrWhere.Count() > 0 Then
                strSQL = strSQL & " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            ' The ORDER BY goes after the WHERE clause, so the filtered and matched rows come back
            ' sorted.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)

                Using dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    dt = New clsDbCustomerOEMProduct.clsDtCustomerOEMProduct()
                    dApt.Fill(dt)
                End Using 'dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
            End Using 'sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This failure is also reported under the GetDataTable name.
            Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataTable: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try

        Return dt
    End Function


    ''' <summary>
    ''' Retrieve all CustomerOEMProduct instances matching the passed parameter values.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="lngfldCustomerOEMID">Table primary key field. Nullable.</param>
    ''' <param name="strfldProductCode">Table primary key field. Nullable.</param>
    Friend Overloads Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        , ByVal lngfldCustomerOEMID As Int64, ByVal strfldProductCode As string _
    ) As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct
        ' Uses the same two-key filter as GetDataRow but returns the whole typed table. The result
        ' holds every row that matches both keys, and is an empty table rather than Nothing when
        ' none match.
        Dim dt As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct

        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldCustomerOEMID], " & _
                    "[fldProductCode], " & _
                    "[fldCustomerOEMProductPrice], " & _
                    "[fldCustomerOEMProductITemsPack], " & _
                    "[fldCustomerOEMProductLabel1], " & _
                    "[fldCustomerOEMProductLabel1Name], " & _
                    "[fldCustomerOEMProductLabel2], " & _
                    "[fldCustomerOEMProductLabel2Name], " & _
                    "[fldCustomerOEMProductLabel3], " & _
                    "[fldCustomerOEMProductLabel3Name], " & _
                    "[fldCustomerOEMProductAltDescription] " & _
                "FROM [CustomerOEMProduct] " & _
                "WHERE [fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode"

            Using sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30

                ' The key values bind as parameters, so a product code that contains a quote
                ' reaches the server as data and not as part of the SQL text.
                sqlCmd.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                sqlCmd.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    dt = New clsDbCustomerOEMProduct.clsDtCustomerOEMProduct()
                    dApt.Fill(dt)
                End Using 'dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
            End Using 'sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataTable: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Sorts the rows that match both key values. Even when the pair matches a single row, the
    ''' order term must still be valid SQL or the whole statement fails.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        , ByVal lngfldCustomerOEMID As Int64, ByVal strfldProductCode As string _
    ) As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct
        Dim dt As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct

        Try
            ' The WHERE text ends with a space before "ORDER BY" so the two clauses stay separate
            ' in the joined string.
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldCustomerOEMID], " & _
                    "[fldProductCode], " & _
                    "[fldCustomerOEMProductPrice], " & _
                    "[fldCustomerOEMProductITemsPack], " & _
                    "[fldCustomerOEMProductLabel1], " & _
                    "[fldCustomerOEMProductLabel1Name], " & _
                    "[fldCustomerOEMProductLabel2], " & _
                    "[fldCustomerOEMProductLabel2Name], " & _
                    "[fldCustomerOEMProductLabel3], " & _
                    "[fldCustomerOEMProductLabel3Name], " & _
                    "[fldCustomerOEMProductAltDescription] " & _
                "FROM [CustomerOEMProduct] " & _
                "WHERE [fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode " & _
                "ORDER BY " & _
                    OrderByTerm(strOrderBy)

            Using sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30

                sqlCmd.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                sqlCmd.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    dt = New clsDbCustomerOEMProduct.clsDtCustomerOEMProduct()
                    dApt.Fill(dt)
                End Using 'dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
            End Using 'sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataTable: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try

        Return dt
    End Function


    ''' <summary>
    ''' Loads the whole table into a new clsDsCustomerOEMProduct instead of a standalone typed
    ''' table.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
    ) As clsDsCustomerOEMProduct
        Dim ds As clsDsCustomerOEMProduct

        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldCustomerOEMID], " & _
                    "[fldProductCode], " & _
                    "[fldCustomerOEMProductPrice], " & _
                    "[fldCustomerOEMProductITemsPack], " & _
                    "[fldCustomerOEMProductLabel1], " & _
                    "[fldCustomerOEMProductLabel1Name], " & _
                    "[fldCustomerOEMProductLabel2], " & _
                    "[fldCustomerOEMProductLabel2Name], " & _
                    "[fldCustomerOEMProductLabel3], " & _
                    "[fldCustomerOEMProductLabel3Name], " & _
                    "[fldCustomerOEMProductAltDescription] " & _
                "FROM [CustomerOEMProduct]"

            Using sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30

                Using dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    ds = New clsDsCustomerOEMProduct()
                    ' The second argument names the DataTable that Fill loads. If the typed data
                    ' set already has a table of that name the rows go there; otherwise the
                    ' adapter creates one. Either way callers read the rows from
                    ' ds.Tables("CustomerOEMProduct").
                    dApt.Fill(ds, "CustomerOEMProduct")
                End Using 'dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
            End Using 'sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message uses the GetDataSet prefix, which is also shared by every data-set
            ' overload.
            Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataSet: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try

        Return ds
    End Function

    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
    ) As clsDsCustomerOEMProduct
        ' Same as GetDataSet, except that the OrderByTerm result decides the order of rows in the
        ' data set table.
        Dim ds As clsDsCustomerOEMProduct

        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldCustomerOEMID], " & _
                    "[fldProductCode], " & _
                    "[fldCustomerOEMProductPrice], " & _
                    "[fldCustomerOEMProductITemsPack], " & _
                    "[fldCustomerOEMProductLabel1], " & _
                    "[fldCustomerOEMProductLabel1Name], " & _
                    "[fldCustomerOEMProductLabel2], " & _
                    "[fldCustomerOEMProductLabel2Name], " & _
                    "[fldCustomerOEMProductLabel3], " & _
                    "[fldCustomerOEMProductLabel3Name], " & _
                    "[fldCustomerOEMProductAltDescription] " & _
                "FROM [CustomerOEMProduct] " & _
                "ORDER BY " & _
                    OrderByTerm(strOrderBy)

            Using sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30

                Using dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    ds = New clsDsCustomerOEMProduct()
                    ' Rows are added in the order the server returns them, so the row order of the
                    ' table matches the ORDER BY.
                    dApt.Fill(ds, "CustomerOEMProduct")
                End Using 'dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
            End Using 'sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataSet: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try

        Return ds
    End Function


    ''' <summary>
    ''' Applies the ParamArray equality filter and returns the matches inside a typed data set.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        , ParamArray ByVal aspParams() As SqlParameter _
    ) As clsDsCustomerOEMProduct
        Dim ds As clsDsCustomerOEMProduct

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As List(Of String) = New List(Of String)()

            strSQL = _
                "SELECT " & _
                    "[fldCustomerOEMID], " & _
                    "[fldProductCode], " & _
                    "[fldCustomerOEMProductPrice], " & _
                    "[fldCustomerOEMProductITemsPack], " & _
                    "[fldCustomerOEMProductLabel1], " & _
                    "[fldCustomerOEMProductLabel1Name], " & _
                    "[fldCustomerOEMProductLabel2], " & _
                    "[fldCustomerOEMProductLabel2Name], " & _
                    "[fldCustomerOEMProductLabel3], " & _
                    "[fldCustomerOEMProductLabel3Name], " & _
                    "[fldCustomerOEMProductAltDescription] " & _
                "FROM [CustomerOEMProduct]"

            ' Add a where clause for each parameter passed
            For Each spParam In aspParams
                ' A name without '@' stops the call before any SQL runs, and the error is wrapped
                ' by the GetDataSet Catch below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Each parameter contributes one "[column] = @name" clause.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next 'spParam As SqlParameter In aspParams

            If astrWhere.Count() > 0 Then
                ' With no parameters no WHERE clause is added, and every row is loaded into the
                ' data set.
                strSQL = strSQL & " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            Using sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)

                Using dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    ds = New clsDsCustomerOEMProduct()
                    ' The filtered rows land in the table named "CustomerOEMProduct", the same
                    ' table name the unfiltered GetDataSet uses.
                    dApt.Fill(ds, "CustomerOEMProduct")
                End Using 'dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
            End Using 'sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataSet: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Equality-filtered and sorted variant of GetDataSet. The WHERE clause is built first, then
    ''' the ORDER BY term is appended.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        , ParamArray ByVal aspParams() As SqlParameter _
    ) As clsDsCustomerOEMProduct
        Dim ds As clsDsCustomerOEMProduct

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As List(Of String) = New List(Of String)()

            strSQL = _
                "SELECT " & _
                    "[fldCustomerOEMID], " & _
                    "[fldProductCode], " & _
                    "[fldCustomerOEMProductPrice], " & _
                    "[fldCustomerOEMProductITemsPack], " & _
                    "[fldCustomerOEMProductLabel1], " & _
                    "[fldCustomerOEMProductLabel1Name], " & _
                    "[fldCustomerOEMProductLabel2], " & _
                    "[fldCustomerOEMProductLabel2Name], " & _
                    "[fldCustomerOEMProductLabel3], " & _
                    "[fldCustomerOEMProductLabel3Name], " & _
                    "[fldCustomerOEMProductAltDescription] " & _
                "FROM [CustomerOEMProduct]"

            ' Add a where clause for each parameter passed
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The clause uses the parameter name minus its '@' as the column, so a misspelt
                ' column surfaces only when the server rejects the statement.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next 'spParam As SqlParameter In aspParams

            If astrWhere.Count() > 0 Then
                strSQL = strSQL & " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            ' For example, one parameter "@fldCustomerOEMID" gives "... WHERE [fldCustomerOEMID] =
            ' @fldCustomerOEMID ORDER BY " followed by the term.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                ' The caller's parameter objects become part of this command's collection before
                ' Fill runs.
                sqlCmd.Parameters.AddRange(aspParams)

                Using dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    ds = New clsDsCustomerOEMProduct()
                    dApt.Fill(ds, "CustomerOEMProduct")
                End Using 'dApt As SqlDataAdapter = New SqlDataAdapter(sqlCmd)
            End Using 'sqlCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomerOEMProduct.GetDataSet: Error retrieving data from table ""CustomerOEMProduct"": " & ex.Message, ex)
        End Try

        ' Returned only after Fill succeeded, so ds is never left unset here.
        Return ds
    End Function

End Class
