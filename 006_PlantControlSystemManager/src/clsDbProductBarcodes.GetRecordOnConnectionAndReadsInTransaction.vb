' Reads rows of the ProductBarcodes table through ADO.NET and returns them as a typed data set, a
' typed data table or a single typed row. Every method builds one SELECT over the same four
' columns. Callers add filters either as fixed key values or as a ParamArray of SqlParameter
' objects whose names become column names in a WHERE clause. Two private regex checks guard the
' parts of the SQL that are built from caller text: CheckParameterName for filter names and
' CheckOrderBy for sort clauses. Any failure, including a failed check, comes back as an
' ApplicationException that wraps the original error.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductBarcodes

    ''' <summary>
    ''' Fills a new typed data set with the rows that match every parameter. The parameters are
    ''' joined with AND and compared with equality. This overload takes no transaction, so it suits
    ''' a connection that has no pending local transaction.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductBarcodes

        Try

            ' Build the query string
            Dim strQuery As String
            Dim lstrWhere As New List(Of String)
            ' The column list is identical in every method, so each result has the same four
            ' columns in the same order for the typed data set, table and row classes.
            strQuery = "SELECT " & "[fldProductCode], " & "[fldProductAltBarcodes], " & "[fldProductAltSupplier], " & "[fldProductAltSupplierCode] " & "FROM [ProductBarcodes]"
            For Each spParam As SqlParameter In aspParams
                ' A name without the '@' prefix is refused before it can reach the SQL text,
                ' because the column name is derived from it by stripping that prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The name is spliced into the query text as a column identifier, so it must pass
                ' the regex check first; only its value travels as a real parameter.
                CheckParameterName(spParam.ParameterName)
                ' For example, a parameter named "@fldProductCode" adds the condition
                ' "[fldProductCode] = @fldProductCode". The regex allows only one '@', at the
                ' front, so Trim removes exactly that character.
                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then
                ' With two parameters the clause reads "WHERE [a] = @a AND [b] = @b". With no
                ' parameters the WHERE is left out and the whole table is returned.
                strQuery &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Create and fill the data set.
            Using scCommand As New SqlCommand(strQuery, scConnection)
                ' CommandTimeout is in seconds, so a query that runs longer than 30 seconds fails
                ' with a SqlException, which the outer catch wraps.
                scCommand.CommandTimeout = 30
                ' The same objects that named the columns now supply the values, so names and
                ' placeholders always line up. ADO.NET lets a SqlParameter belong to only one
                ' SqlParameterCollection, and this command does not clear its collection, so pass
                ' new parameter objects on each call.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)

                    GetRecord = New clsDsProductBarcodes()
                    ' Passing the source table name makes Fill put the rows in the data set table
                    ' called ProductBarcodes rather than a default "Table". If the connection is
                    ' closed, Fill opens it and closes it again afterwards.
                    daAdapter.Fill(GetRecord, "ProductBarcodes")

                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            ' A thread abort is passed on unchanged so that callers see the original exception
            ' type rather than an ApplicationException.
            Throw
        Catch exError As Exception
            ' This catch also receives the ApplicationExceptions thrown by the '@' and name checks
            ' above, so those messages reach the caller with this method's prefix in front of
            ' them.
            Throw New ApplicationException("clsDbProductBarcodes.GetRecord: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Works like GetRecord, except that string-valued parameters are matched with LIKE, so callers
    ''' can put SQL wildcards such as % or _ in the value.
    ''' </summary>
    Friend Shared Overloads Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductBarcodes

        Try

            ' Build the query string
            Dim strQuery As String
            Dim lstrWhere As New List(Of String)
            strQuery = "SELECT " & "[fldProductCode], " & "[fldProductAltBarcodes], " & "[fldProductAltSupplier], " & "[fldProductAltSupplierCode] " & "FROM [ProductBarcodes]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                CheckParameterName(spParam.ParameterName)
                ' The operator is chosen from the runtime type of the value. A String value "ABC%"
                ' gives "[fldProductCode] LIKE @fldProductCode", which matches every code that
                ' starts with ABC.
                If TypeOf (spParam.Value) Is [String] Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Any value that is not a String, such as a Long, DBNull or Nothing, falls
                    ' back to equality.
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strQuery &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Create and fill the data set.
            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)

                    GetRecordLike = New clsDsProductBarcodes()
                    daAdapter.Fill(GetRecordLike, "ProductBarcodes")

                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetRecord: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try

    End Function


    ' ******************************************************************************************************************
    ' Get DataRow Subroutines
    ' Note: The following GetDataRow queries assume record at top of DataSet/Table.  Method does not check for multiple records.
    '   i.e. If there are more the one record in the DataSet/Table that meets the "where" criteria, this method only returns 
    '   the top record
    ' ******************************************************************************************************************


    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrProductBarcodes
        ' The result starts as Nothing, so a query that returns no rows gives the caller Nothing
        ' instead of a row.
        GetDataRow = Nothing
        ' Reads the unfiltered table inside the caller's transaction. When the connection has a
        ' pending local transaction, the command must carry that same transaction or ADO.NET
        ' refuses to run it.
        Try

            ' Build the query string
            Dim strQuery As String
            strQuery = "SELECT " & "[fldProductCode], " & "[fldProductAltBarcodes], " & "[fldProductAltSupplier], " & "[fldProductAltSupplierCode] " & "FROM [ProductBarcodes]"

            ' Create and fill the data table.
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtProductBarcodes()
                        daAdapter.Fill(dtTable)
                        ' With no ORDER BY, the SQL server does not guarantee row order, so
                        ' Rows(0) is simply whichever row came back first.
                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataRow: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row that matches every parameter by equality, or Nothing when no row
    ''' matches. The filters are built as in GetRecord, but the query runs inside the given
    ''' transaction.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrProductBarcodes
        GetDataRow = Nothing
        Try

            ' Build the query string
            Dim strQuery As String
            Dim lstrWhere As New List(Of String)
            strQuery = "SELECT " & "[fldProductCode], " & "[fldProductAltBarcodes], " & "[fldProductAltSupplier], " & "[fldProductAltSupplierCode] " & "FROM [ProductBarcodes]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                CheckParameterName(spParam.ParameterName)
                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then
                ' For example, passing "@fldProductCode" and "@fldProductAltSupplier" yields
                ' "WHERE [fldProductCode] = @fldProductCode AND [fldProductAltSupplier] =
                ' @fldProductAltSupplier".
                strQuery &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Create and fill the data table.
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtProductBarcodes()
                        daAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' Any further matching rows are dropped without notice; use
                            ' GetDataTable with the same parameters when all the matches are
                            ' needed.
                            GetDataRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataRow: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' A single-row version of the LIKE search. It returns the first row whose string columns match
    ''' the given patterns and whose other columns equal the given values, or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrProductBarcodes
        GetDataRowLike = Nothing
        Try

            ' Build the query string
            Dim strQuery As String
            Dim lstrWhere As New List(Of String)
            strQuery = "SELECT " & "[fldProductCode], " & "[fldProductAltBarcodes], " & "[fldProductAltSupplier], " & "[fldProductAltSupplierCode] " & "FROM [ProductBarcodes]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                CheckParameterName(spParam.ParameterName)
                ' Because the operator depends only on the value's type, a string value with no
                ' wildcard still goes through LIKE and behaves much like equality.
                If TypeOf (spParam.Value) Is [String] Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strQuery &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Create and fill the data table.
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtProductBarcodes()
                        daAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' A pattern such as "%" can match many rows, but only the first one
                            ' returned is kept.
                            GetDataRowLike = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataRow: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Looks up a row by the pair fldProductCode and fldProductAltBarcodes. The query compares both
    ''' columns, so at most the first row with that pair is returned.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long) As clsDrProductBarcodes
        GetDataRow = Nothing
        Try

            ' Build the query string
            Dim strQuery As String
            ' The placeholder names are fixed in the text, so no name check is needed here; only
            ' the two values come from the caller.
            strQuery = "SELECT " & "[fldProductCode], " & "[fldProductAltBarcodes], " & "[fldProductAltSupplier], " & "[fldProductAltSupplierCode] " & "FROM [ProductBarcodes] " & "WHERE " & "[fldProductCode] = @fldProductCode AND " & "[fldProductAltBarcodes] = @fldProductAltBarcodes"

            ' Create and fill the data table.
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue takes the SQL type from the .NET type, so the code is sent as a
                ' string parameter and the Long as a 64-bit integer.
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtProductBarcodes()
                        daAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' Nothing is returned when the pair does not exist, which lets callers
                            ' test for existence with "Is Nothing".
                            GetDataRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataRow: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Function


    ' ******************************************************************************************************************
    ' Get DataTable Subroutines
    ' ******************************************************************************************************************


    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtProductBarcodes
        ' Returns the whole table as a typed data table, read inside the caller's transaction.
        Try

            ' Build the query string
            Dim strQuery As String
            strQuery = "SELECT " & "[fldProductCode], " & "[fldProductAltBarcodes], " & "[fldProductAltSupplier], " & "[fldProductAltSupplierCode] " & "FROM [ProductBarcodes]"

            ' Create and fill the data table.
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtProductBarcodes()
                    ' The new table is returned even when no rows come back, so callers get an
                    ' empty table rather than Nothing.
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Returns the whole table sorted by a caller-supplied ORDER BY list. The list must pass
    ''' CheckOrderBy before it is used.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtProductBarcodes
        Try

            ' The sort text is appended to the SQL as is, so it is checked before any query is
            ' built. For example, "fldProductCode DESC, fldProductAltSupplier" passes, while
            ' "LEN(fldProductCode)" throws because parentheses do not match the pattern.
            CheckOrderBy(strOrderBy)

            ' Build the query string
            Dim strQuery As String
            ' The sort text must not include the words ORDER BY, since they are added here; a
            ' value such as "ORDER BY fldProductCode" fails CheckOrderBy anyway.
            strQuery = "SELECT " & "[fldProductCode], " & "[fldProductAltBarcodes], " & "[fldProductAltSupplier], " & "[fldProductAltSupplierCode] " & "FROM [ProductBarcodes] " & "ORDER BY " & strOrderBy

            ' Create and fill the data table.
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtProductBarcodes()
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row that matches all the parameters by equality. With no parameters it returns
    ''' the whole table, the same as the two-argument overload.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductBarcodes
        Try

            ' Build the query string
            Dim strQuery As String
            Dim lstrWhere As New List(Of String)
            strQuery = "SELECT " & "[fldProductCode], " & "[fldProductAltBarcodes], " & "[fldProductAltSupplier], " & "[fldProductAltSupplierCode] " & "FROM [ProductBarcodes]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                CheckParameterName(spParam.ParameterName)
                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then
                strQuery &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Create and fill the data table.
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtProductBarcodes()
                    ' The result holds every match, unlike GetDataRow with the same parameters,
                    ' which keeps only the first.
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Combines parameter filtering with a checked sort. The sort text comes first because VB
    ''' requires the ParamArray to be the last argument.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductBarcodes
        Try

            CheckOrderBy(strOrderBy)

            ' Build the query string
            Dim strQuery As String
            Dim lstrWhere As New List(Of String)
            strQuery = "SELECT " & "[fldProductCode], " & "[fldProductAltBarcodes], " & "[fldProductAltSupplier], " & "[fldProductAltSupplierCode] " & "FROM [ProductBarcodes]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                CheckParameterName(spParam.ParameterName)
                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then
                strQuery &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            ' SQL requires ORDER BY to follow WHERE, so the sort is appended only after the
            ' optional WHERE clause is complete.
            strQuery &= " ORDER BY " & strOrderBy

            ' Create and fill the data table.
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtProductBarcodes()
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row that matches, using LIKE for string values and equality for all other
    ''' values.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductBarcodes
        Try

            ' Build the query string
            Dim strQuery As String
            Dim lstrWhere As New List(Of String)
            strQuery = "SELECT " & "[fldProductCode], " & "[fldProductAltBarcodes], " & "[fldProductAltSupplier], " & "[fldProductAltSupplierCode] " & "FROM [ProductBarcodes]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                CheckParameterName(spParam.ParameterName)
                ' Mixing types works: a String code pattern and a Long barcode give
                ' "[fldProductCode] LIKE @fldProductCode AND [fldProductAltBarcodes] =
                ' @fldProductAltBarcodes".
                If TypeOf (spParam.Value) Is [String] Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strQuery &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Create and fill the data table.
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsDtProductBarcodes()
                    daAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' A LIKE search with a checked sort. The sort is validated before any filter is built, so an
    ''' invalid sort fails even when the filters are valid.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductBarcodes
        Try

            CheckOrderBy(strOrderBy)

            ' Build the query string
            Dim strQuery As String
            Dim lstrWhere As New List(Of String)
            strQuery = "SELECT " & "[fldProductCode], " & "[fldProductAltBarcodes], " & "[fldProductAltSupplier], " & "[fldProductAltSupplierCode] " & "FROM [ProductBarcodes]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                CheckParameterName(spParam.ParameterName)
                If TypeOf (spParam.Value) Is [String] Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strQuery &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            ' The sort is applied to the filtered rows. For example, the sort
            ' "fldProductAltBarcodes DESC" lists the matches from the highest barcode value down.
            strQuery &= " ORDER BY " & strOrderBy

            ' Create and fill the data table.
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableLikeSort = New clsDtProductBarcodes()
                    daAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Function


    ''' <summary>
    ''' Returns every row with the given code and barcode pair as a table, so callers get a table
    ''' whether zero, one or several rows match.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long) As clsDtProductBarcodes
        Try

            ' Build the query string
            Dim strQuery As String
            ' The parameter names in the text must stay identical to those added by AddWithValue
            ' below, or the server reports an undeclared variable.
            strQuery = "SELECT " & "[fldProductCode], " & "[fldProductAltBarcodes], " & "[fldProductAltSupplier], " & "[fldProductAltSupplierCode] " & "FROM [ProductBarcodes] " & "WHERE " & "[fldProductCode] = @fldProductCode AND " & "[fldProductAltBarcodes] = @fldProductAltBarcodes"

            ' Create and fill the data table.
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtProductBarcodes()
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' The key-pair lookup with a checked sort. The sort text is placed after the fixed WHERE
    ''' clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Long) As clsDtProductBarcodes
        Try

            CheckOrderBy(strOrderBy)

            ' Build the query string
            Dim strQuery As String
            ' The space before ORDER BY is part of the fixed text here, since no WHERE is appended
            ' afterwards.
            strQuery = "SELECT " & "[fldProductCode], " & "[fldProductAltBarcodes], " & "[fldProductAltSupplier], " & "[fldProductAltSupplierCode] " & "FROM [ProductBarcodes] " & "WHERE " & "[fldProductCode] = @fldProductCode AND " & "[fldProductAltBarcodes] = @fldProductAltBarcodes " & "ORDER BY " & strOrderBy

            ' Create and fill the data table.
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtProductBarcodes()
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Function


    ' ******************************************************************************************************************
    ' Get DataSet Subroutines
    ' ******************************************************************************************************************


    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsProductBarcodes
        ' Fills a new typed data set with the whole table inside the caller's transaction. It
        ' returns the same rows as GetDataTable, but in data set form.
        Try

            ' Build the query string
            Dim strQuery As String
            strQuery = "SELECT " & "[fldProductCode], " & "[fldProductAltBarcodes], " & "[fldProductAltSupplier], " & "[fldProductAltSupplierCode] " & "FROM [ProductBarcodes]"

            ' Create and fill the data set.
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsProductBarcodes()
                    ' As in GetRecord, the table name sends the rows to the data set table called
                    ' ProductBarcodes.
                    daAdapter.Fill(GetDataSet, "ProductBarcodes")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)
        End Try
    End Function

    ' Allows only column names, optionally table-qualified and followed by ASC or DESC, separated by commas.
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        ' Each item is an optional "table." prefix, then a column name with optional brackets,
        ' then optional ASC or DESC in any letter case, with items separated by commas. Nothing
        ' and the empty string both fail, because at least one name is required.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub

    ' Allows only parameter names of the form @ColumnName.
    Private Shared Sub CheckParameterName(ByVal strParameterName As String)
        ' The name must be '@' followed by one or more word characters and nothing else. For
        ' example, "@fldProductCode" passes, while "@fld Code", "@@x" and "fldProductCode" all
        ' throw.
        If Not Regex.IsMatch(strParameterName, "^@\w+$") Then
            Throw New ApplicationException("Invalid parameter name. Parameter: " & strParameterName)
        End If
    End Sub

End Class
