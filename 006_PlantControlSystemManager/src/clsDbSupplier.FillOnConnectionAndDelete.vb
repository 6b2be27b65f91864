Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSupplier

    ''' <summary>
    ''' Whitelist of the Supplier columns. Filter and sort names from callers are only accepted if
    ''' they appear here, so keep it in step with the SELECT lists below.
    ''' </summary>
    Private Shared ReadOnly astrSupplierColumns As String() = {"fldSupplierCode", "fldSupplierName", "fldSupplierAddress", "fldSupplierCity", "fldSupplierPostCode", "fldSupplierTel", "fldSupplierFax", "fldSupplierEmail", "fldSupplierWeb", "fldSupplierABN", "fldSupplierContact1", "fldSupplierContact2", "fldSupplierActive", "fldSupplierState", "fldSupplierTerms"}

    ''' <summary>
    ''' Any column name that reaches SQL text passes through here. The match ignores case, but the
    ''' returned name is always the spelling in the list, wrapped in brackets. For example,
    ''' "fldsuppliername" gives "[fldSupplierName]".
    ''' </summary>
    Private Shared Function QuotedColumn(ByVal strName As String) As String
        For Each strColumn As String In astrSupplierColumns
            If String.Equals(strColumn, strName, StringComparison.OrdinalIgnoreCase) Then Return "[" & strColumn & "]"
        Next
        ' A name not in the list is rejected rather than quoted and passed on. Callers see this
        ' wrapped in their own ApplicationException.
        Throw New ApplicationException("Unknown column in table ""Supplier"": " & strName)
    End Function

    ''' <summary>
    ''' Turns "col [ASC|DESC], ..." into a bracketed ORDER BY list. For example, "fldSupplierName
    ''' desc, [fldSupplierCity]" gives "[fldSupplierName] DESC, [fldSupplierCity]". A Nothing
    ''' argument fails on Split, and the calling method reports it as a wrapped
    ''' ApplicationException.
    ''' </summary>
    Private Shared Function OrderByClause(ByVal strOrderBy As String) As String
        Dim lstItems As New System.Collections.Generic.List(Of String)
        For Each strItem As String In strOrderBy.Split(","c)
            ' Spaces and tabs both separate the column from the direction, and extra blanks are
            ' dropped. An empty string or a trailing comma leaves an item with zero parts, which
            ' is rejected on the next line.
            Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' More than two parts, such as "a b c", is refused. Only a column and an optional
            ' direction are allowed.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' Brackets the caller may have typed are stripped, because QuotedColumn adds its own.
            ' TrimStart and TrimEnd remove every leading "[" and trailing "]", not just one.
            Dim strSql As String = QuotedColumn(astrParts(0).TrimStart("["c).TrimEnd("]"c))
            If astrParts.Length = 2 Then
                ' The direction is matched without regard to case and always written in upper
                ' case. Any other keyword throws.
                Dim strDirection As String = astrParts(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
                strSql &= " " & strDirection
            End If
            lstItems.Add(strSql)
        Next
        ' Items keep the caller's order. Duplicate columns are passed through as given.
        Return Join(lstItems.ToArray, ", ")
    End Function

    ''' <summary>Fetches rows from the Datastore using a "LIKE" clause</summary>
    ''' <param name="dsDataSet">DataSet. DataSet object to fill. Must not be Nothing.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Each parameter name, minus its "@", must be a column name. String values are matched
        ' with LIKE, so "%" and "_" in the value act as wildcards. Values of any other type use
        ' "=". All conditions are ANDed. With no parameters, every row is returned.
        Try
            Dim strSelect As String
            Dim strWhere As New System.Collections.Generic.List(Of String)

            strSelect = _
              "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            ' The WHERE text is built from the parameter names and values before the command
            ' exists. A bad name therefore throws before any database access.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test is on the runtime type of Value. A DBNull or numeric value gets "="
                ' even for text columns.
                If TypeOf spParam.Value Is String Then
                    ' Trim("@"c) strips "@" from both ends. For example, "@fldSupplierName" checks
                    ' the column "fldSupplierName", and the name itself stays in the SQL as the
                    ' placeholder.
                    strWhere.Add(QuotedColumn(spParam.ParameterName.Trim("@"c)) & " LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add(QuotedColumn(spParam.ParameterName.Trim("@"c)) & " = " & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then strSelect &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                ' A SqlParameter can belong to only one command's collection at a time. The same
                ' parameter objects cannot be added to another command while this one still holds
                ' them.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Rows are added to the "Supplier" table of the DataSet, creating it if
                    ' absent. Rows already there are kept, and are only updated in place if the
                    ' table has a primary key. The adapter opens a closed connection and closes it
                    ' again afterwards. An open connection is left open.
                    sdaAdapter.Fill(dsDataSet, "Supplier")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as-is so it is not wrapped like other errors.
            Throw
        Catch ex As Exception
            ' Every other failure, including a rejected column or sort order, reaches callers as
            ' an ApplicationException. The original exception is kept as InnerException.
            Throw New ApplicationException("clsDbSupplier.Fill: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fetches rows from the Datastore using a "LIKE" clause</summary>
    ''' <param name="dsDataSet">DataSet. DataSet object to fill. Must not be Nothing.</param>
    ''' <param name="strOrderBy">String. Sort order to apply to returned rows. Comma-separated column names, each optionally followed by ASC or DESC.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim strWhere As New System.Collections.Generic.List(Of String)

            strSelect = _
              "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strWhere.Add(QuotedColumn(spParam.ParameterName.Trim("@"c)) & " LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add(QuotedColumn(spParam.ParameterName.Trim("@"c)) & " = " & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then strSelect &= " WHERE " & Join(strWhere.ToArray, " AND ")
            ' The sort order is validated after WHERE is built but before the command is created.
            ' An invalid sort never reaches the database.
            strSelect &= " ORDER BY " & OrderByClause(strOrderBy)

            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Supplier")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.Fill: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>erieve data based on keys</summary>
    ''' <remarks>Primary key(s) comprised of one column</remarks>
    ''' <param name="dsDataSet">DataSet Object to fill. Must not be Nothing.</param>
    ''' <param name="scConnection">Connection object to use. Must not be Nothing.</param>
    ''' <param name="strfldSupplierCode">String. strfldSupplierCode for the Row to retrieve. Uses / returns native type for application use.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal strfldSupplierCode As String)
        Try
            Dim strSelect As String

            ' Exact match on the key column. A code with no matching row leaves the DataSet
            ' unchanged.
            strSelect = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier] WHERE [fldSupplierCode] = @fldSupplierCode"

            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the String. A Nothing code is sent as a
                ' parameter with no value, not as NULL, so the server reports it missing and the
                ' error comes back wrapped.
                scCommand.Parameters.AddWithValue("@fldSupplierCode", strfldSupplierCode)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Supplier")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.Fill: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>erieve data based on keys</summary>
    ''' <param name="dsDataSet">DataSet. DataSet object to fill. Must not be Nothing.</param>
    ''' <param name="strOrderBy">String. Sort order to apply to returned rows. Comma-separated column names, each optionally followed by ASC or DESC.</param>
    ''' <remarks>Primary key(s) comprised of one column</remarks>
    ''' <param name="scConnection">Connection object to use. Must not be Nothing.</param>
    ''' <param name="strfldSupplierCode">String. strfldSupplierCode for the Row to retrieve. Uses / returns native type for application use.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldSupplierCode As String)
        Try
            Dim strSelect As String

            ' The ORDER BY applies to the rows matched by the single code.
            strSelect = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier] WHERE [fldSupplierCode] = @fldSupplierCode ORDER BY " & OrderByClause(strOrderBy)

            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldSupplierCode", strfldSupplierCode)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Supplier")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.Fill: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>Retrieve all rows.</summary>
    ''' <param name="dsDataSet">DataSet. DataSet object to fill. Must not be Nothing.</param>
    ''' <param name="scConnection">Connection object to use. Must not be Nothing.</param>
    ''' <param name="stTransaction">Transaction object to use.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSelect As String

            strSelect = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            ' If the connection has an open local transaction, the command must be given that
            ' transaction or execution fails. Pass Nothing only when none is pending.
            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Supplier")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.Fill: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Retrieve all rows.</summary>
    ''' <param name="dsDataSet">DataSet. DataSet object to fill. Must not be Nothing.</param>
    ''' <param name="strOrderBy">String. Sort order to apply to returned rows. Comma-separated column names, each optionally followed by ASC or DESC.</param>
    ''' <param name="scConnection">Connection object to use. Must not be Nothing.</param>
    ''' <param name="stTransaction">Transaction object to use.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSelect As String

            ' There is no WHERE clause here, so every Supplier row is loaded in the requested
            ' order.
            strSelect = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier] ORDER BY " & OrderByClause(strOrderBy)

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Supplier")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.Fill: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>fetches rows from the Datastore</summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim strWhere As New System.Collections.Generic.List(Of String)

            strSelect = _
              "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Unlike FillLike, every parameter is compared with "=", so string values are not
                ' treated as patterns.
                strWhere.Add(QuotedColumn(spParam.ParameterName.Trim("@"c)) & " = " & spParam.ParameterName)
            Next
            If strWhere.Count > 0 Then strSelect &= " WHERE " & Join(strWhere.ToArray, " AND ")

            ' The transaction is passed in with the connection so the read sees the caller's
            ' uncommitted changes and is not blocked by them.
            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Supplier")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.Fill: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>fetches rows from the Datastore</summary>
    ''' <param name="dsDataSet">DataSet. DataSet object to fill. Must not be Nothing.</param>
    ''' <param name="strOrderBy">String. Sort order to apply to returned rows. Comma-separated column names, each optionally followed by ASC or DESC.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim strWhere As New System.Collections.Generic.List(Of String)

            strSelect = _
              "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhere.Add(QuotedColumn(spParam.ParameterName.Trim("@"c)) & " = " & spParam.ParameterName)
            Next
            If strWhere.Count > 0 Then strSelect &= " WHERE " & Join(strWhere.ToArray, " AND ")
            ' ORDER BY must follow the WHERE clause, which is why it is appended last.
            strSelect &= " ORDER BY " & OrderByClause(strOrderBy)

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Supplier")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.Fill: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fetches rows from the Datastore using a "LIKE" clause</summary>
    ''' <param name="dsDataSet">DataSet. DataSet object to fill. Must not be Nothing.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim strWhere As New System.Collections.Generic.List(Of String)

            strSelect = _
              "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strWhere.Add(QuotedColumn(spParam.ParameterName.Trim("@"c)) & " LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add(QuotedColumn(spParam.ParameterName.Trim("@"c)) & " = " & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then strSelect &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Supplier")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.Fill: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Fetches rows from the Datastore using a "LIKE" clause</summary>
    ''' <param name="dsDataSet">DataSet. DataSet object to fill. Must not be Nothing.</param>
    ''' <param name="strOrderBy">String. Sort order to apply to returned rows. Comma-separated column names, each optionally followed by ASC or DESC.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim strWhere As New System.Collections.Generic.List(Of String)

            strSelect = _
              "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strWhere.Add(QuotedColumn(spParam.ParameterName.Trim("@"c)) & " LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add(QuotedColumn(spParam.ParameterName.Trim("@"c)) & " = " & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then strSelect &= " WHERE " & Join(strWhere.ToArray, " AND ")
            ' The sort is appended after the WHERE conditions. An empty parameter list still sorts
            ' the whole table.
            strSelect &= " ORDER BY " & OrderByClause(strOrderBy)

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Supplier")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.Fill: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>erieve data based on keys</summary>
    ''' <remarks>Primary key(s) comprised of one column</remarks>
    ''' <param name="dsDataSet">DataSet Object to fill. Must not be Nothing.</param>
    ''' <param name="scConnection">Connection objecst to use. Must not be Nothing.</param>
    ''' <param name="stTransaction">Transaction objecst to use.</param>
    ''' <param name="strfldSupplierCode">String. strfldSupplierCode for the Row to retrieve. Uses / returns native type for application use.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldSupplierCode As String)
        Try
            Dim strSelect As String

            strSelect = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier] WHERE [fldSupplierCode] = @fldSupplierCode"

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldSupplierCode", strfldSupplierCode)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Supplier")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.Fill: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Remove records from Datastore based on keys</summary>
    ''' <remarks>Primary key(s) comprised of one column</remarks>
    ''' <param name="strfldSupplierCode">String. strfldSupplierCode for the Row to delete. Uses / returns native type for application use.</param>
    Friend Shared Sub Delete(ByVal strfldSupplierCode As String)
        Try
            Dim strDelete As String

            strDelete = "DELETE FROM [Supplier] WHERE [fldSupplierCode] = @fldSupplierCode"

            ' Opens a separate connection, so this delete is never part of a caller's transaction
            ' and takes effect at once.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strDelete, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddWithValue("@fldSupplierCode", strfldSupplierCode)

                    ' The row count is ignored. Deleting a code that does not exist is not an
                    ' error.
                    scCommand.ExecuteNonQuery()

                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.Delete: Error deleting data from table ""Supplier"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Removes records from the Datastore</summary>
    ''' <param name="aspParams">SqlParameter(). Array of SqlParameter objects to build a query from.</param>
    ''' <remarks>Note: There *is* no OR'ing of parameters, if more than one is specified, they "and" together.</remarks>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strDelete As String
            Dim strWhere As New System.Collections.Generic.List(Of String)

            ' With no parameters no WHERE is added, and this deletes every row in Supplier.
            ' Parameters are ANDed and always compared with "=".
            strDelete = "DELETE FROM [Supplier]"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                ' Names are checked after the connection is open. A rejected name throws inside
                ' the Using block, which closes the connection.
                For Each spParam As SqlParameter In aspParams
                    If spParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    strWhere.Add(QuotedColumn(spParam.ParameterName.Trim("@"c)) & " = " & spParam.ParameterName)
                Next
                If strWhere.Count > 0 Then strDelete &= " WHERE " & Join(strWhere.ToArray, " AND ")

                Using scCommand As New SqlCommand(strDelete, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddRange(aspParams)

                    scCommand.ExecuteNonQuery()

                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.Delete: Error deleting data from table ""Supplier"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Remove records from Datastore based on keys</summary>
    ''' <remarks>Primary key(s) comprised of one column</remarks>
    ''' <param name="scConnection">Connection object to use. Must not be Nothing.</param>
    ''' <param name="strfldSupplierCode">String. strfldSupplierCode for the Row to delete. Uses / returns native type for application use.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal strfldSupplierCode As String)
        Try
            Dim strDelete As String

            strDelete = "DELETE FROM [Supplier] WHERE [fldSupplierCode] = @fldSupplierCode"

            ' Unlike the adapter used by the Fill methods, ExecuteNonQuery does not open the
            ' connection. It must already be open or the call fails.
            Using scCommand As New SqlCommand(strDelete, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldSupplierCode", strfldSupplierCode)

                ' The number of rows removed is discarded. Zero is treated as success.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.Delete: Error deleting data from table ""Supplier"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Removes records from the Datastore</summary>
    ''' <param name="scConnection">Connection object to use. Must not be Nothing.</param>
    ''' <param name="aspParams">SqlParameter(). Array of SqlParameter objects to build a query from</param>
    ''' <remarks>Note: There *is* no OR'ing of parameters, if more than one is specified, they "and" together.</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strDelete As String
            Dim strWhere As New System.Collections.Generic.List(Of String)

            strDelete = "DELETE FROM [Supplier]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhere.Add(QuotedColumn(spParam.ParameterName.Trim("@"c)) & " = " & spParam.ParameterName)
            Next
            ' With an empty parameter list this DELETE has no WHERE clause and removes the whole
            ' table.
            If strWhere.Count > 0 Then strDelete &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strDelete, scConnection)
                scCommand.CommandTimeout = 30

                ' The parameters are added only after their names have been checked against the
                ' column list.
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.Delete: Error deleting data from table ""Supplier"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Remove records from Datastore based on keys</summary>
    ''' <remarks>Primary key(s) comprised of one column</remarks>
    ''' <param name="scConnection">Connection object to use. Must not be Nothing.</param>
    ''' <param name="stTransaction">Transaction object to use.</param>
    ''' <param name="strfldSupplierCode">String. strfldSupplierCode for the Row to delete. Uses / returns native type for application use.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldSupplierCode As String)
        Try
            Dim strDelete As String

            strDelete = "DELETE FROM [Supplier] WHERE [fldSupplierCode] = @fldSupplierCode"

            ' The delete runs inside the caller's transaction. It takes effect only when the
            ' caller commits, and it is undone on rollback.
            Using scCommand As New SqlCommand(strDelete, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldSupplierCode", strfldSupplierCode)

                ' Zero affected rows is not reported. Callers needing a count must read it
                ' themselves.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.Delete: Error deleting data from table ""Supplier"": " & ex.Message, ex)
        End Try
    End Sub

End Class
