' Reads rows of the ProductBarcodes table over a connection the caller supplies, and returns them
' either in a clsDtProductBarcodes or in a clsDsProductBarcodes. Every read selects the same four
' columns and builds its filter in one of two ways. Some overloads turn caller-built SqlParameters
' into a WHERE clause, with each parameter name standing for a column. Others filter on the fixed
' pair fldProductCode and fldProductAltBarcodes. The Sort variants add an ORDER BY built by
' FormatOrderByClause, which accepts only the four selected columns. Commands and adapters are
' disposed within each call while the connection is left to the caller, and any failure except a
' thread abort comes back as an ApplicationException wrapping the original.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductBarcodes

    ''' <summary>
    ''' The only column names FormatOrderByClause will accept, compared without regard to case; they
    ''' are the same four columns every SELECT in this class returns.
    ''' </summary>
    Private Shared ReadOnly astrOrderByColumns() As String = {"fldProductCode", "fldProductAltBarcodes", "fldProductAltSupplier", "fldProductAltSupplierCode"}

    ''' <summary>
    ''' Turns a caller's sort text into an ORDER BY list whose column names come from
    ''' astrOrderByColumns rather than from the input. For example "fldproductcode desc,
    ''' [fldProductAltSupplier]" becomes "[fldProductCode] DESC, [fldProductAltSupplier]". Any term
    ''' that cannot be matched raises an ApplicationException quoting the whole expression.
    ''' </summary>
    Private Shared Function FormatOrderByClause(ByVal strOrderBy As String) As String

        Dim lstrTerms As New List(Of String)

        ' Each comma-separated piece is one sort term. An empty string, or a trailing comma as in
        ' "fldProductCode,", yields a term with no words, which the length check below rejects.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Splitting on spaces, tabs and line breaks while dropping empty entries lets terms
            ' carry any amount of surrounding or internal whitespace.
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' A term must be a column alone or a column plus one direction word. Zero words (an
            ' empty term) or three or more words (e.g. "fldProductCode DESC x") are rejected.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            Dim strColumn As String = astrParts(0)
            ' Removes one enclosing pair of square brackets, so "[fldProductCode]" and
            ' "fldProductCode" are treated alike. "[]" reduces to an empty name, which then fails
            ' the lookup below.
            If strColumn.Length > 1 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If

            ' Stays Nothing unless the name matches a known column.
            Dim strMatched As String = Nothing
            For Each strKnown As String In astrOrderByColumns
                ' The match ignores case, but the spelling stored in astrOrderByColumns is what
                ' gets written into the SQL, not the caller's spelling.
                If String.Equals(strKnown, strColumn, StringComparison.OrdinalIgnoreCase) Then
                    strMatched = strKnown
                    Exit For
                End If
            Next
            ' A name outside the four known columns, such as "fldOther", ends the whole conversion
            ' with an exception; no partial ORDER BY is returned.
            If strMatched Is Nothing Then
                Throw New ApplicationException("Invalid sort column: " & strOrderBy)
            End If

            ' With no direction word the term is emitted bare, which SQL Server sorts ascending.
            Dim strDirection As String = ""
            If astrParts.Length = 2 Then
                ' ASC and DESC are accepted in any case and written back in upper case with a
                ' leading space.
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " DESC"
                Else
                    ' Any other second word, such as "DOWN", is rejected.
                    Throw New ApplicationException("Invalid sort direction: " & strOrderBy)
                End If
            End If

            ' The column is always re-bracketed here, whether or not the caller bracketed it.
            lstrTerms.Add("[" & strMatched & "]" & strDirection)
        Next

        ' Terms keep the caller's order, so the first term is the primary sort key.
        Return Join(lstrTerms.ToArray, ", ")

    End Function

#Region " Methods (Typed) "

    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductBarcodes

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstrConstraints As New List(Of String)

            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"

            For Each spParam In aspParams
                ' The name is used twice, once as the placeholder and once as the column, so it
                ' must carry the "@" that SqlClient placeholders need.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips "@" from both ends of the name, so "@fldProductCode" yields the
                ' column [fldProductCode]. Parameters are joined with AND, so every one must
                ' match.
                lstrConstraints.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With no constraints the WHERE keyword is left out entirely rather than producing an
            ' empty clause.
            If lstrConstraints.Count > 0 Then
                strSql &= " WHERE " & Join(lstrConstraints.ToArray, " AND ")
            End If

            ' The command runs on the caller's connection. The Using blocks dispose only the
            ' command and the adapter, never the connection.
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Thirty seconds before the command is abandoned with a timeout error, which the
                ' catch below wraps.
                scCommand.CommandTimeout = 30
                ' The caller's own parameter objects supply the values for the placeholders
                ' written into the WHERE clause above; their names must match those placeholders
                ' exactly.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsDtProductBarcodes
                    ' Fill opens the connection if it is closed and closes it again afterwards; an
                    ' already-open connection is left open.
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is not disguised as a data error by the general
            ' handler below.
            Throw

        Catch exError As System.Exception
            ' Any other failure, including the ApplicationExceptions thrown above for bad
            ' parameter names, is wrapped with the method label and table name, and the original
            ' is kept as the inner exception.
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' Builds the same filtered query as the parameter overload of GetDataTable, then sorts it by
    ''' strOrderBy after it has passed through FormatOrderByClause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductBarcodes

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstrConstraints As New List(Of String)

            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrConstraints.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstrConstraints.Count > 0 Then
                strSql &= " WHERE " & Join(lstrConstraints.ToArray, " AND ")
            End If

            ' ORDER BY has to follow the WHERE clause, so it is appended last. A rejected sort
            ' expression raises inside the Try and reaches the caller wrapped by the handler
            ' below.
            strSql &= " ORDER BY " & FormatOrderByClause(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsDtProductBarcodes
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As System.Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' Like the parameter overload of GetDataTable, except that string values are compared with
    ''' LIKE. The caller therefore controls pattern matching through wildcards in the value; for
    ''' example "AB%" matches every value beginning with "AB".
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductBarcodes

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstrConstraints As New List(Of String)

            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on the parameter's declared
                ' SqlDbType. A string value gives LIKE; anything else, including Nothing or
                ' DBNull, gives "=".
                If TypeOf spParam.Value Is String Then
                    lstrConstraints.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A non-string value such as an Int64 for fldProductAltBarcodes keeps exact
                    ' equality, because LIKE applies to text.
                    lstrConstraints.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrConstraints.Count > 0 Then
                strSql &= " WHERE " & Join(lstrConstraints.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsDtProductBarcodes
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As System.Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE/equality filter of GetDataTableLike with the ORDER BY produced by
    ''' FormatOrderByClause.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductBarcodes

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstrConstraints As New List(Of String)

            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values become LIKE tests, as in GetDataTableLike.
                If TypeOf spParam.Value Is String Then
                    lstrConstraints.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrConstraints.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrConstraints.Count > 0 Then
                strSql &= " WHERE " & Join(lstrConstraints.ToArray, " AND ")
            End If

            ' The validated sort list goes after the WHERE clause, as in GetDataTableSort.
            strSql &= " ORDER BY " & FormatOrderByClause(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsDtProductBarcodes
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As System.Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' Looks up rows by the two-column pair fldProductCode and fldProductAltBarcodes. The SQL text
    ''' is fixed and only the values vary, so the result holds zero rows when nothing matches.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Int64) As clsDtProductBarcodes

        Try
            Dim strSql As String

            ' Both conditions are joined with AND, so a row must match the code and the barcode
            ' value together.
            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes] WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET value: the String becomes
                ' nvarchar and the Int64 becomes bigint.
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsDtProductBarcodes
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As System.Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' The key lookup of the two-column GetDataTable overload, sorted by a validated ORDER BY list.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Int64) As clsDtProductBarcodes

        Try
            Dim strSql As String

            ' The sort list is concatenated onto the fixed key query before the command is
            ' created, so a bad expression fails before any database work is done.
            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes] WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes ORDER BY " & FormatOrderByClause(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsDtProductBarcodes
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As System.Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataTable: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)

        End Try

    End Function

#End Region

#Region " Methods (Dataset) "

    ''' <summary>
    ''' Reads the whole table, with no filter, into a clsDsProductBarcodes.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsProductBarcodes

        Try
            Dim strSql As String

            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsProductBarcodes
                    ' Rows are loaded into the table named "ProductBarcodes" within the dataset.
                    ' Every Fill on a dataset in this class uses that same table name.
                    sdaAdapter.Fill(dsDataSet, "ProductBarcodes")
                    Return dsDataSet
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As System.Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' The unfiltered read of GetDataSet, ordered by the validated sort list.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsProductBarcodes

        Try
            Dim strSql As String

            ' With no WHERE clause the ORDER BY follows the table name directly.
            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes] ORDER BY " & FormatOrderByClause(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsProductBarcodes
                    sdaAdapter.Fill(dsDataSet, "ProductBarcodes")
                    Return dsDataSet
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As System.Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' Builds the same equality filter from parameter names as the parameter overload of
    ''' GetDataTable, but returns the rows in a dataset.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductBarcodes

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstrConstraints As New List(Of String)

            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each "@name" parameter becomes "[name] = @name", and multiple parameters are
                ' joined with AND below.
                lstrConstraints.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstrConstraints.Count > 0 Then
                strSql &= " WHERE " & Join(lstrConstraints.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsProductBarcodes
                    sdaAdapter.Fill(dsDataSet, "ProductBarcodes")
                    Return dsDataSet
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As System.Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' The filtered dataset read of the parameter overload of GetDataSet, followed by a validated
    ''' ORDER BY.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductBarcodes

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstrConstraints As New List(Of String)

            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrConstraints.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstrConstraints.Count > 0 Then
                strSql &= " WHERE " & Join(lstrConstraints.ToArray, " AND ")
            End If

            ' Appended after the optional WHERE clause, so it stays valid whether or not any
            ' parameters were given.
            strSql &= " ORDER BY " & FormatOrderByClause(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsProductBarcodes
                    sdaAdapter.Fill(dsDataSet, "ProductBarcodes")
                    Return dsDataSet
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As System.Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' The dataset form of GetDataTableLike: string-valued parameters become LIKE tests and all
    ''' others become equality tests.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductBarcodes

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstrConstraints As New List(Of String)

            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The runtime type of the value decides between LIKE and "=", exactly as in
                ' GetDataTableLike.
                If TypeOf spParam.Value Is String Then
                    lstrConstraints.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrConstraints.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrConstraints.Count > 0 Then
                strSql &= " WHERE " & Join(lstrConstraints.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsProductBarcodes
                    sdaAdapter.Fill(dsDataSet, "ProductBarcodes")
                    Return dsDataSet
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As System.Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' The dataset form of GetDataTableLikeSort: a LIKE/equality filter followed by a validated
    ''' sort order.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductBarcodes

        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstrConstraints As New List(Of String)

            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstrConstraints.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrConstraints.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrConstraints.Count > 0 Then
                strSql &= " WHERE " & Join(lstrConstraints.ToArray, " AND ")
            End If

            ' A rejected sort expression is thrown inside the Try and wrapped by the general
            ' handler.
            strSql &= " ORDER BY " & FormatOrderByClause(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsProductBarcodes
                    sdaAdapter.Fill(dsDataSet, "ProductBarcodes")
                    Return dsDataSet
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As System.Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' The dataset form of the two-column key lookup.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Int64) As clsDsProductBarcodes

        Try
            Dim strSql As String

            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes] WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers nvarchar for the code and bigint for the barcode value.
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsProductBarcodes
                    sdaAdapter.Fill(dsDataSet, "ProductBarcodes")
                    Return dsDataSet
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As System.Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' The two-column key lookup returned as a dataset and ordered by a validated sort list.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Int64) As clsDsProductBarcodes

        Try
            Dim strSql As String

            ' The sort list is validated while the SQL string is being assembled, before the
            ' command exists.
            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes] WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes ORDER BY " & FormatOrderByClause(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsProductBarcodes
                    sdaAdapter.Fill(dsDataSet, "ProductBarcodes")
                    Return dsDataSet
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As System.Exception
            Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' Runs the same two-column key query as the matching GetDataSet overload. It does not check
    ''' how many rows came back, so a missing key produces a dataset whose ProductBarcodes table is
    ''' empty rather than an error.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal lngfldProductAltBarcodes As Int64) As clsDsProductBarcodes

        Try
            Dim strSql As String

            strSql = "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] FROM [ProductBarcodes] WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsProductBarcodes
                    ' The rows land in the "ProductBarcodes" table of the returned dataset, as
                    ' with the other dataset reads.
                    sdaAdapter.Fill(dsDataSet, "ProductBarcodes")
                    Return dsDataSet
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As System.Exception
            ' The error message is labelled GetRecord so failures from this lookup can be told
            ' apart in logs.
            Throw New ApplicationException("clsDbProductBarcodes.GetRecord: Error retrieving data from table ""ProductBarcodes"": " & exError.Message, exError)

        End Try

    End Function

#End Region

End Class
