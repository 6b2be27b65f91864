' Reads rows of the BatchProduct table into the typed containers clsDsBatchProduct,
' clsDtBatchProduct and clsDrBatchProduct, either on a bare connection or enlisted in a caller's
' SqlTransaction. Every read starts from the same seven-column SELECT. The parameter-taking
' variants turn each SqlParameter's name into a column test joined with AND: the Like variants use
' LIKE for String values, and the others use = throughout. The Sort variants append an ORDER BY
' that must first pass ValidateBatchProductOrderBy. Each method builds a SqlCommand with a
' 30-second timeout and fills through a SqlDataAdapter; a ThreadAbortException is rethrown
' untouched, and any other failure is wrapped in an ApplicationException that keeps the original
' as inner exception.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbBatchProduct

    ''' <summary>
    ''' Checks the free-text sort string that every Sort method concatenates after ORDER BY; it
    ''' either returns its argument or throws, so callers can splice the result straight into the
    ''' SQL text.
    ''' </summary>
    Private Shared Function ValidateBatchProductOrderBy(ByVal strOrderBy As String) As String

        ' The pattern accepts one or more comma-separated items. Each item is a run of word
        ' characters, dots and square brackets, optionally followed by whitespace and ASC or DESC
        ' in any case, and surrounding whitespace is allowed. For example "fldBatchID desc,
        ' [fldProductCode]" passes, while Nothing, an empty string, "fldBatchID DESC DESC" or text
        ' with quotes, semicolons, parentheses or a space inside a name is rejected. Callers run
        ' this inside their Try blocks, so this exception reaches them wrapped in a second
        ' ApplicationException.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If

        ' The string is returned exactly as given, with its original spacing and casing.
        Return strOrderBy

    End Function

    ''' <summary>
    ''' This is the only read here that takes no SqlTransaction: the command runs on the connection
    ''' alone, and the result is a whole clsDsBatchProduct rather than a table or a row.
    ''' </summary>
    Overloads Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchProduct
        Dim dsDsRecords As clsDsBatchProduct
        Dim strSQL As String
        Dim spParam As SqlParameter

        Try

            ' Holds one predicate per parameter; with no parameters it stays empty, no WHERE is
            ' added, and the whole table is read.
            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] " & _
                "FROM [BatchProduct]"

            ' Each parameter is both filter definition and value: its name without the '@' becomes
            ' the column and its name with the '@' the placeholder, so "@fldBatchID" yields
            ' "[fldBatchID] = @fldBatchID".
            For Each spParam In aspParams

                ' The check runs before any SQL is sent; a name such as "fldBatchID" stops the
                ' whole read here, and the catch below wraps the message.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' The operator depends on the runtime type of Value. A String gets LIKE, so the
                ' caller supplies any % or _ wildcards: "AB%" matches codes starting with AB, and
                ' a string without wildcards behaves close to plain equality.
                If TypeOf spParam.Value Is String Then

                    ' Trim strips '@' from both ends of the name, so the bracketed column name
                    ' never carries the prefix.
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

                Else

                    ' Numbers, dates, DBNull and every other non-String value get an equality
                    ' test; a DBNull value becomes = NULL, which matches no rows under SQL
                    ' Server's default ANSI_NULLS behaviour.
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

                End If

            Next

            ' Joining with AND means every condition must hold. For example, @fldBatchID = 7 and
            ' @fldProductCode = "P%" give " WHERE [fldBatchID] = @fldBatchID AND [fldProductCode]
            ' LIKE @fldProductCode".
            If strWhere.Count > 0 Then

                'Add the WHERE statement

                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            End If

            'Create the command 

            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' CommandTimeout is in seconds; a query running past 30 s raises a SqlException,
                ' which the general catch wraps.
                scCommand.CommandTimeout = 30

                ' The caller's own SqlParameter objects are attached, so each placeholder written
                ' into the WHERE text finds its value by the same name. A SqlParameter already
                ' held by another command's collection makes AddRange throw.
                scCommand.Parameters.AddRange(aspParams)

                'Create the data adapter

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    dsDsRecords = New clsDsBatchProduct()

                    ' Fill opens the connection if it is closed and closes it afterwards, but
                    ' leaves an already open connection open; the rows go into the dataset's table
                    ' named BatchProduct.
                    sdaDataAdapter.Fill(dsDsRecords, "BatchProduct")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            ' This handler must stay ahead of the general one, which would otherwise catch and
            ' wrap a thread abort.
            Throw
        Catch ex As Exception
            ' Every other failure, including the '@' check above and SQL errors, becomes an
            ' ApplicationException whose message names the table and whose InnerException keeps
            ' the original.
            Throw New ApplicationException("clsDbBatchProduct.GetRecord: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try

        ' This line is reached only when the Try completed, so the dataset is assigned. An empty
        ' result is a dataset with an empty BatchProduct table, never Nothing.
        Return dsDsRecords

    End Function

    ''' <summary>
    ''' Returns just the first row of an unfiltered read of the whole table. The command is enlisted
    ''' in stTransaction, so it can run on a connection with a pending local transaction and sees
    ''' that transaction's uncommitted changes. With no ORDER BY, the server decides which row comes
    ''' first.
    ''' </summary>
    Overloads Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsDrBatchProduct

        ' Starts as Nothing so that an empty table makes the method return Nothing.
        Dim drDrRecords As clsDrBatchProduct = Nothing
        Dim strSQL As String

        Try

            'Create the command 

            strSQL = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] " & _
                "FROM [BatchProduct]"

            ' Binding the command to stTransaction is what lets this read share the caller's
            ' connection while a transaction is open on it.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                'Create the data adapter

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' A typed clsDtBatchProduct is used so that Fill creates rows of the typed row
                    ' class, which the cast below relies on.
                    Using dtDtRecords As New clsDtBatchProduct()

                        sdaDataAdapter.Fill(dtDtRecords)

                        ' Zero rows leave drDrRecords as Nothing; with several rows only the first
                        ' is kept and the rest are discarded.
                        If dtDtRecords.Rows.Count > 0 Then

                            drDrRecords = CType(dtDtRecords.Rows(0), clsDrBatchProduct)

                        End If

                    End Using

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The wrapped message carries the original text after the table name, so the
            ' underlying SQL error stays readable.
            Throw New ApplicationException("clsDbBatchProduct.GetDataRow: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try

        Return drDrRecords
    End Function

    Overloads Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDrBatchProduct

        Dim drDrRecords As clsDrBatchProduct = Nothing
        Dim strSQL As String
        Dim spParam As SqlParameter

        Try

            ' With an empty parameter list this stays empty, and the method then returns the same
            ' row as the parameterless GetDataRow.
            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] " & _
                "FROM [BatchProduct]"

            For Each spParam In aspParams

                ' The first bad name aborts the read before any command is created.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Example: "@fldBatchProductBatchNo" with value "B12" produces
                ' "[fldBatchProductBatchNo] = @fldBatchProductBatchNo".
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            ' Several predicates are joined with AND, so a row must satisfy all of them to be
            ' returned.
            If strWhere.Count > 0 Then

                'Add the WHERE statement

                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            End If

            'Create the command 

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' The placeholders in the WHERE text resolve against these same parameter objects
                ' by name.
                scCommand.Parameters.AddRange(aspParams)

                'Create the data adapter

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    Using dtDtRecords As New clsDtBatchProduct()

                        sdaDataAdapter.Fill(dtDtRecords)

                        ' Only the first filtered row is returned; a filter matching nothing gives
                        ' Nothing.
                        If dtDtRecords.Rows.Count > 0 Then

                            drDrRecords = CType(dtDtRecords.Rows(0), clsDrBatchProduct)

                        End If

                    End Using

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.GetDataRow: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try

        Return drDrRecords
    End Function

    ''' <summary>
    ''' Works like the filtered GetDataRow but matches String values through LIKE, returning the
    ''' first matching row or Nothing. A pattern such as "P%" may match several rows, and with no
    ''' ORDER BY the row that comes first is not fixed.
    ''' </summary>
    Overloads Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDrBatchProduct

        Dim drDrRecords As clsDrBatchProduct = Nothing
        Dim strSQL As String
        Dim spParam As SqlParameter

        Try

            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] " & _
                "FROM [BatchProduct]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' A String value such as "%42" becomes "[col] LIKE @col" and matches any value
                ' ending in 42; other types fall through to equality.
                If TypeOf spParam.Value Is String Then

                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

                Else

                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

                End If

            Next

            If strWhere.Count > 0 Then

                'Add the WHERE statement

                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            End If

            'Create the command 

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' The LIKE pattern itself travels as the parameter value, so wildcards are read by
                ' the server, not built into the SQL text.
                scCommand.Parameters.AddRange(aspParams)

                'Create the data adapter

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    Using dtDtRecords As New clsDtBatchProduct()

                        sdaDataAdapter.Fill(dtDtRecords)

                        ' Of all rows the pattern matches, only the first is handed back.
                        If dtDtRecords.Rows.Count > 0 Then

                            drDrRecords = CType(dtDtRecords.Rows(0), clsDrBatchProduct)

                        End If

                    End Using

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.GetDataRow: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try

        Return drDrRecords
    End Function

    ''' <summary>
    ''' Looks up a record by its fldBatchProductID value using a fixed WHERE with one named
    ''' parameter, so no name checks or clause building are needed.
    ''' </summary>
    Overloads Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngfldBatchProductID As Long _
    ) As clsDrBatchProduct

        Dim drDrRecords As clsDrBatchProduct = Nothing
        Dim strSQL As String

        Try

            'Create the command 

            strSQL = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] " & _
                "FROM [BatchProduct] " & _
                "WHERE [fldBatchProductID] = @fldBatchProductID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the Long argument (bigint); the name must
                ' match the @fldBatchProductID placeholder in the SQL text.
                scCommand.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)

                'Create the data adapter

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    Using dtDtRecords As New clsDtBatchProduct()

                        sdaDataAdapter.Fill(dtDtRecords)

                        ' An ID with no matching row gives Nothing rather than an exception, so
                        ' callers must test the result.
                        If dtDtRecords.Rows.Count > 0 Then

                            drDrRecords = CType(dtDtRecords.Rows(0), clsDrBatchProduct)

                        End If

                    End Using

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.GetDataRow: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try

        Return drDrRecords
    End Function

    ''' <summary>
    ''' Reads every BatchProduct row into a new typed table inside the caller's transaction; with no
    ''' rows, an empty table is returned, not Nothing.
    ''' </summary>
    Overloads Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtBatchProduct

        Dim dtDtRecords As clsDtBatchProduct
        Dim strSQL As String

        Try

            'Create the command 

            strSQL = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] " & _
                "FROM [BatchProduct]"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                'Create the data adapter

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' The table is created inside the adapter block and returned after the Using
                    ' blocks. Unlike in the GetDataRow methods, it is not disposed here, so the
                    ' caller receives a live table.
                    dtDtRecords = New clsDtBatchProduct()
                    sdaDataAdapter.Fill(dtDtRecords)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try

        Return dtDtRecords
    End Function
    ''' <summary>
    ''' Retrieves a datatable of clsDtBatchProduct objects
    ''' </summary>
    ''' <param name="strOrderBy">a string giving the fields to sort the datatable
    ''' Put DESC after any field if you want the sort order of that field reversed</param>
    Overloads Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsDtBatchProduct

        Dim dtDtRecords As clsDtBatchProduct
        Dim strSQL As String


        ' The ORDER BY text is validated while the SQL string is built, so a rejected sort string
        ' throws before any command exists. A string that passes but names no real column fails
        ' later at Fill with a SqlException, which is wrapped the same way.
        Try

            'Create the command 

            strSQL = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] " & _
                "FROM [BatchProduct] ORDER BY " & ValidateBatchProductOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                'Create the data adapter

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    dtDtRecords = New clsDtBatchProduct()
                    sdaDataAdapter.Fill(dtDtRecords)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try

        Return dtDtRecords
    End Function

    ''' <summary>
    ''' Equality-filtered table read: returns all rows where every named column equals its parameter
    ''' value, or the whole table when no parameters are given.
    ''' </summary>
    Overloads Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProduct

        Dim dtDtRecords As clsDtBatchProduct
        Dim strSQL As String
        Dim spParam As SqlParameter

        Try

            Dim strWhere As New List(Of String)


            'Create the command 
            strSQL = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] " & _
                "FROM [BatchProduct]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' As in GetDataRow, the column comes from the parameter name, so "@fldBatchID"
                ' filters on [fldBatchID] whatever the value type.
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If strWhere.Count > 0 Then

                'Add the WHERE statement

                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            End If

            'Create the command 

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' Parameters are attached only after the SQL text is complete; their names must
                ' match the placeholders produced in the loop above.
                scCommand.Parameters.AddRange(aspParams)

                'Create the data adapter

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    dtDtRecords = New clsDtBatchProduct()
                    sdaDataAdapter.Fill(dtDtRecords)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try

        Return dtDtRecords

    End Function
    ''' <summary>
    ''' Retrieves a datatable of clsDtBatchProduct objects
    ''' </summary>
    ''' <param name="strOrderBy">a string giving the fields to sort the datatable
    ''' Put DESC after any field if you want the sort order of that field reversed</param>
    Overloads Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDtBatchProduct

        Dim dtDtRecords As clsDtBatchProduct
        Dim strSQL As String
        Dim spParam As SqlParameter


        ' Combines the equality filter of GetDataTable with a validated sort, returning all
        ' matching rows in the requested order.
        Try


            Dim strWhere As New List(Of String)

            'Create the command 
            strSQL = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] " & _
                "FROM [BatchProduct]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If strWhere.Count > 0 Then

                'Add the WHERE statement

                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            End If
            ' ORDER BY must follow the WHERE clause in T-SQL, so it is appended after the
            ' predicates are joined. For example, @fldBatchID with sort "fldProductCode" gives
            ' "... WHERE [fldBatchID] = @fldBatchID ORDER BY fldProductCode".
            strSQL += " ORDER BY " + ValidateBatchProductOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                'Create the data adapter

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    dtDtRecords = New clsDtBatchProduct()
                    sdaDataAdapter.Fill(dtDtRecords)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try

        Return dtDtRecords


    End Function

    ''' <summary>
    ''' Table-returning form of the Like filter: String parameters become LIKE patterns and all
    ''' other values equality tests, and every matching row comes back in the server's order.
    ''' </summary>
    Overloads Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProduct

        Dim dtDtRecords As clsDtBatchProduct
        Dim strSQL As String
        Dim spParam As SqlParameter

        Try

            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] " & _
                "FROM [BatchProduct]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Mixing types is allowed; for example a Long @fldBatchID and a String
                ' @fldProductCode give one = test and one LIKE test in the same WHERE.
                If TypeOf spParam.Value Is String Then

                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

                Else

                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

                End If

            Next

            If strWhere.Count > 0 Then

                'Add the WHERE statement

                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            End If

            'Create the command 

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                'Create the data adapter

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    dtDtRecords = New clsDtBatchProduct()
                    sdaDataAdapter.Fill(dtDtRecords)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try

        Return dtDtRecords

    End Function

    ''' <summary>
    ''' Applies the Like filter plus a validated ORDER BY, giving every matching row in the
    ''' requested order.
    ''' </summary>
    Overloads Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProduct

        Dim dtDtRecords As clsDtBatchProduct
        Dim strSQL As String
        Dim spParam As SqlParameter

        Try

            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] " & _
                "FROM [BatchProduct]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf spParam.Value Is String Then

                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

                Else

                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

                End If

            Next

            If strWhere.Count > 0 Then

                'Add the WHERE statement

                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            End If

            ' Validation runs after the WHERE text is built but before the command exists, so a
            ' bad sort string aborts without contacting the database.
            strSQL += " ORDER BY " + ValidateBatchProductOrderBy(strOrderBy)
            'Create the command 

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                'Create the data adapter

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    dtDtRecords = New clsDtBatchProduct()
                    sdaDataAdapter.Fill(dtDtRecords)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try

        Return dtDtRecords

    End Function

    ''' <summary>
    ''' Same lookup as the ID overload of GetDataRow, but the result is a table, which is empty
    ''' rather than Nothing when the ID is absent.
    ''' </summary>
    Overloads Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchProductID As Long) As clsDtBatchProduct

        Dim dtDtRecords As clsDtBatchProduct
        Dim strSQL As String

        Try

            'Create the command 

            strSQL = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] " & _
                "FROM [BatchProduct] " & _
                "WHERE [fldBatchProductID] = @fldBatchProductID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' The placeholder name here must stay identical to the one in the fixed WHERE
                ' text, or the command fails at Fill.
                scCommand.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)

                'Create the data adapter

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    dtDtRecords = New clsDtBatchProduct()
                    sdaDataAdapter.Fill(dtDtRecords)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try

        Return dtDtRecords
    End Function
    ''' <summary>
    ''' Retrieves a datatable of clsDtBatchProduct objects
    ''' </summary>
    ''' <param name="strOrderBy">a string giving the fields to sort the datatable
    ''' Put DESC after any field if you want the sort order of that field reversed</param>
    Overloads Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String,
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngfldBatchProductID As Long _
    ) As clsDtBatchProduct

        ' Returns the rows with the given fldBatchProductID ordered by strOrderBy. The sort string
        ' is checked while the SQL text is assembled, before the ID parameter is added.
        Dim dtDtRecords As clsDtBatchProduct
        Dim strSQL As String

        Try

            'Create the command 

            strSQL = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] " & _
                "FROM [BatchProduct] " & _
                "WHERE [fldBatchProductID] = @fldBatchProductID ORDER BY " & ValidateBatchProductOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)

                'Create the data adapter

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    dtDtRecords = New clsDtBatchProduct()
                    sdaDataAdapter.Fill(dtDtRecords)

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.GetDataTable: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try

        Return dtDtRecords
    End Function

    ''' <summary>
    ''' Dataset-returning read of the whole table within the caller's transaction; the rows go into
    ''' a new clsDsBatchProduct.
    ''' </summary>
    Overloads Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsDsBatchProduct

        Dim dsDsRecords As clsDsBatchProduct
        Dim strSQL As String

        Try

            'Create the command 

            strSQL = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] " & _
                "FROM [BatchProduct]"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                'Create the data adapter

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    dsDsRecords = New clsDsBatchProduct()

                    ' Naming the target table makes Fill put the rows into the dataset's
                    ' BatchProduct table rather than one with a default name.
                    sdaDataAdapter.Fill(dsDsRecords, "BatchProduct")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.GetDataSet: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try

        Return dsDsRecords
    End Function

    ''' <summary>
    ''' Sorted form of GetDataSet; an invalid strOrderBy raises an exception before the command is
    ''' built, and no dataset is returned.
    ''' </summary>
    Overloads Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsDsBatchProduct

        Dim dsDsRecords As clsDsBatchProduct
        Dim strSQL As String

        Try

            'Create the command 

            strSQL = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], " & _
                "[fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] " & _
                "FROM [BatchProduct] ORDER BY " & ValidateBatchProductOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                'Create the data adapter

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    dsDsRecords = New clsDsBatchProduct()

                    ' The sorted rows keep the server's ORDER BY sequence in the BatchProduct
                    ' table of the dataset.
                    sdaDataAdapter.Fill(dsDsRecords, "BatchProduct")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProduct.GetDataSet: Error retrieving data from table ""BatchProduct"": " & ex.Message, ex)
        End Try

        ' As with GetDataSet, an empty result is a dataset whose BatchProduct table has no rows.
        Return dsDsRecords
    End Function

End Class
