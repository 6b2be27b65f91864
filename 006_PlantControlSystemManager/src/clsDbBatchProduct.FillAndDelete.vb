' Reads rows of the BatchProduct table into a caller's DataSet and deletes single rows by ID,
' using SqlClient commands that all select one fixed column list. The Fill variants differ along
' three axes. The first is whether the WHERE clause comes from one ID, from a list of
' SqlParameters, or is absent. The second is whether an ORDER BY clause is appended after passing
' ValidatedOrderBy, and the third is whether they open their own connection or run on the caller's
' connection, optionally enlisted in the caller's transaction. Every Fill variant loads into the
' DataSet table named "BatchProduct", so repeated calls on one DataSet add to the same table. Any
' failure other than a thread abort is rethrown as an ApplicationException that carries the
' original exception as InnerException.
Partial Friend NotInheritable Class clsDbBatchProduct

#Region "Methods - Fill"

    ''' <summary>
    ''' Every ORDER BY text built in this class goes through here. The caller's expression must
    ''' match the pattern below or an ApplicationException is thrown, and only then is it handed to
    ''' OrderByTerm, whose return value is what the queries append. Because of the IsNot Nothing
    ''' test, a Nothing argument skips the pattern check entirely. An empty or all-blank string
    ''' passes, because the whole list in the pattern is optional.
    ''' </summary>
    Private Shared Function ValidatedOrderBy(ByVal strOrderBy As String) As String

        ' Allows only a comma-separated list of column names, plain or in square brackets and
        ' optionally dotted, each optionally followed by ASC or DESC. A column list such as
        ' "[fldBatchID] DESC, fldProductCode" passes, while quotes, semicolons, parentheses and
        ' hyphens are rejected before any SQL is built.
        Const strName As String = "(?:\[[A-Za-z0-9_\.\s]+\]|[A-Za-z0-9_]+)"
        ' An item is one name, any number of further dotted names, then an optional direction. For
        ' example, dbo.[Batch Product].fldBatchID ASC is one item built from three names.
        ' Bracketed names may contain spaces and dots, which is why a bracketed name is matched as
        ' a unit.
        Const strItem As String = strName & "(?:\." & strName & ")*(?:\s+(?:ASC|DESC))?"
        ' The ^ and $ anchors force the entire string to be the list, so trailing text such as
        ' "fldBatchID;x" fails. IgnoreCase lets asc or Desc through as well as ASC and DESC.
        If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(?:" & strItem & "(?:\s*,\s*" & strItem & ")*)?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            ' The rejected text is echoed in the message. Since every caller invokes this inside
            ' its Try, the exception reaches the caller wrapped a second time in that method's
            ' ApplicationException.
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
        Return OrderByTerm(strOrderBy)

    End Function

    ''' <summary>
    ''' Loads the row with the given ID, ordered by strOrderBy, on a connection of its own opened
    ''' from Connection.PcsConnectionString and disposed before returning, so it cannot take part in
    ''' a caller's transaction. An ID with no matching row adds no rows and raises no error.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldBatchProductID As Int64)

        Try
            Dim strSqlQuery As String

            ' ValidatedOrderBy runs while this string is built, so a rejected sort expression
            ' throws before any connection is opened and is caught by the handler below.
            strSqlQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]" & _
                            ", [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]" & _
                            " FROM [BatchProduct]" & _
                            " WHERE [fldBatchProductID] = @fldBatchProductID" & _
                            " ORDER BY " & ValidatedOrderBy(strOrderBy)

            ' The Using block disposes the connection even when Fill throws, so an error does not
            ' leave it open.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Opened explicitly because this method owns the connection; the adapter would
                ' otherwise open and close it on its own.
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSqlQuery, scConnection)

                    ' Thirty seconds; a query that runs longer fails with a SqlException, which
                    ' the catch below wraps.
                    scCommand.CommandTimeout = 30
                    ' The ID is bound as a parameter rather than pasted into the text;
                    ' AddWithValue infers the SQL type from the Int64 argument, giving bigint.
                    scCommand.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' Fill adds the result rows to the DataSet table named BatchProduct,
                        ' creating that table with the query's columns if it is absent. Rows
                        ' already in the table are kept, or updated when a primary key matches, so
                        ' a caller that wants only this result must clear the table first.
                        sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                    End Using

                End Using

                ' Closed before End Using; disposal would close it as well.
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is passed on unchanged instead of being wrapped like every other
            ' error, so callers still see the abort type.
            Throw
        Catch e As Exception
            ' The message adds the table name, and the inner exception keeps the original
            ' SqlException details and stack trace.
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Loads every row of BatchProduct, unfiltered and unsorted, on the caller's connection. The
    ''' connection is neither opened nor disposed here. SqlDataAdapter.Fill opens a closed
    ''' connection for the call and closes it again, and leaves an already open one open, so
    ''' ownership stays with the caller.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlClient.SqlConnection)

        Try
            Dim strSqlQuery As String

            strSqlQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]" & _
                            ", [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]" & _
                            " FROM [BatchProduct]"

            ' No transaction is attached to this command. If the caller's connection has a pending
            ' local transaction, SqlClient refuses to execute the command, and the overloads
            ' taking stTransaction must be used instead.
            Using scCommand As New SqlClient.SqlCommand(strSqlQuery, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Same as the unfiltered read on a caller's connection, plus the validated ORDER BY. The
    ''' DataTable's Rows collection keeps the rows in the order Fill adds them, so the sort carries
    ''' through to the DataSet.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection)

        Try
            Dim strSqlQuery As String

            strSqlQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]" & _
                            ", [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]" & _
                            " FROM [BatchProduct]" & _
                            " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSqlQuery, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & e.Message, e)
        End Try

    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSqlQuery As String
            ' Collects one condition per parameter, in the order the parameters were passed, and
            ' that order is kept when they are joined.
            Dim lstrWhereClauses As New List(Of String)

            strSqlQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]" & _
                            ", [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]" & _
                            " FROM [BatchProduct]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name serves both as column name and as placeholder, so the leading @ is
                ' required for the placeholder to be a SQL variable.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips @ characters from both ends of the name, so "@fldBatchID" becomes
                ' "fldBatchID" inside the brackets.
                lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
            Next
            ' Skipped for an empty ParamArray, so the query never ends in a bare WHERE.
            If lstrWhereClauses.Count > 0 Then
                ' Join puts AND only between conditions, so a single parameter yields one
                ' condition with no AND.
                strSqlQuery &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSqlQuery, scConnection)

                scCommand.CommandTimeout = 30
                ' The same parameter objects that named the placeholders now supply their values.
                ' AddRange rejects a SqlParameter that already belongs to another command's
                ' collection, and the disposed command does not release them, so each call needs
                ' fresh parameter objects.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Filters as the parameter Fill overload does, then sorts. The parameter loop runs before
    ''' ValidatedOrderBy, so a name missing its @ is reported before a bad sort expression.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSqlQuery As String
            Dim lstrWhereClauses As New List(Of String)

            strSqlQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]" & _
                            ", [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]" & _
                            " FROM [BatchProduct]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
            Next
            If lstrWhereClauses.Count > 0 Then
                strSqlQuery &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If
            ' Appended last because ORDER BY must follow the WHERE clause; invalid sort text
            ' throws here, before the command is created.
            strSqlQuery &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSqlQuery, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & e.Message, e)
        End Try

    End Sub

    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSqlQuery As String
            Dim lstrWhereClauses As New List(Of String)

            strSqlQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]" & _
                            ", [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]" & _
                            " FROM [BatchProduct]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A String value gets LIKE whatever SqlDbType says, and a value of
                ' Nothing or DBNull gets =.
                If TypeOf spParam.Value Is String Then
                    lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrWhereClauses.Count > 0 Then
                strSqlQuery &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSqlQuery, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Combines FillLike's LIKE-for-strings filtering with the validated ORDER BY appended after
    ''' the WHERE clause.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSqlQuery As String
            Dim lstrWhereClauses As New List(Of String)

            strSqlQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]" & _
                            ", [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]" & _
                            " FROM [BatchProduct]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrWhereClauses.Count > 0 Then
                strSqlQuery &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If
            strSqlQuery &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSqlQuery, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the single row with the given ID on the caller's connection, outside any transaction.
    ''' An unknown ID adds no rows, although Fill still creates the BatchProduct table with its
    ''' columns if it did not exist.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldBatchProductID As Int64)

        Try
            Dim strSqlQuery As String

            strSqlQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]" & _
                            ", [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]" & _
                            " FROM [BatchProduct]" & _
                            " WHERE [fldBatchProductID] = @fldBatchProductID"

            Using scCommand As New SqlClient.SqlCommand(strSqlQuery, scConnection)

                scCommand.CommandTimeout = 30
                ' The placeholder name must match the one written into the WHERE text above, since
                ' the parameter is bound by name.
                scCommand.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Sorting a lookup by a single ID only orders rows that share that ID. The sort expression is
    ''' still checked, and an empty one leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldBatchProductID As Int64)

        Try
            Dim strSqlQuery As String

            strSqlQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]" & _
                            ", [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]" & _
                            " FROM [BatchProduct]" & _
                            " WHERE [fldBatchProductID] = @fldBatchProductID" & _
                            " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSqlQuery, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Transaction variant of the unfiltered read. The command is enlisted in stTransaction, which
    ''' must belong to scConnection, so the read also sees that transaction's uncommitted changes.
    ''' The transaction is neither committed nor rolled back here; that stays with the caller.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

        Try
            Dim strSqlQuery As String

            strSqlQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]" & _
                            ", [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]" & _
                            " FROM [BatchProduct]"

            ' Passing stTransaction to the constructor sets the command's Transaction, which
            ' SqlClient requires whenever the connection has a pending local transaction.
            Using scCommand As New SqlClient.SqlCommand(strSqlQuery, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Sorted unfiltered read enlisted in the caller's transaction; the sort text is validated
    ''' before the command exists.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

        Try
            Dim strSqlQuery As String

            strSqlQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]" & _
                            ", [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]" & _
                            " FROM [BatchProduct]" & _
                            " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSqlQuery, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Parameter-filtered read inside the caller's transaction; the WHERE clause is built exactly
    ''' as in the overload without a transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSqlQuery As String
            Dim lstrWhereClauses As New List(Of String)

            strSqlQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]" & _
                            ", [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]" & _
                            " FROM [BatchProduct]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
            Next
            If lstrWhereClauses.Count > 0 Then
                strSqlQuery &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If

            ' A failure here surfaces as ApplicationException, and the transaction is left for the
            ' caller to roll back or continue.
            Using scCommand As New SqlClient.SqlCommand(strSqlQuery, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Parameter filter plus validated sort, enlisted in stTransaction; parameter names are checked
    ''' before the sort text.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSqlQuery As String
            Dim lstrWhereClauses As New List(Of String)

            strSqlQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]" & _
                            ", [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]" & _
                            " FROM [BatchProduct]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
            Next
            If lstrWhereClauses.Count > 0 Then
                strSqlQuery &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If
            strSqlQuery &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSqlQuery, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                ' The parameters are attached after the WHERE text names them, and each value is
                ' bound by its name.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' LIKE-for-strings filtering as in FillLike, run inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSqlQuery As String
            Dim lstrWhereClauses As New List(Of String)

            strSqlQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]" & _
                            ", [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]" & _
                            " FROM [BatchProduct]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrWhereClauses.Count > 0 Then
                strSqlQuery &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSqlQuery, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' LIKE filtering and validated sort together, enlisted in stTransaction. As in the other
    ''' sorted overloads, a name missing its @ is reported before a bad sort expression.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSqlQuery As String
            Dim lstrWhereClauses As New List(Of String)

            strSqlQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]" & _
                            ", [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]" & _
                            " FROM [BatchProduct]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrWhereClauses.Count > 0 Then
                strSqlQuery &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If
            strSqlQuery &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSqlQuery, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Single-row read by ID inside the caller's transaction, so a row inserted earlier in that
    ''' transaction and not yet committed is found.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldBatchProductID As Int64)

        Try
            Dim strSqlQuery As String

            strSqlQuery = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity]" & _
                            ", [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy]" & _
                            " FROM [BatchProduct]" & _
                            " WHERE [fldBatchProductID] = @fldBatchProductID"

            Using scCommand As New SqlClient.SqlCommand(strSqlQuery, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                ' Bound as bigint from the Int64, the same way the other lookups by ID bind it.
                scCommand.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProduct.Fill: Error retrieving data from table ""BatchProduct"": " & e.Message, e)
        End Try

    End Sub

#End Region

#Region "Methods - Delete"

    ''' <summary>
    ''' Deletes the row with the given ID on a connection of its own, so the delete is not part of
    ''' any caller transaction. The affected-row count from ExecuteNonQuery is discarded, so
    ''' deleting an ID that matches no row completes without error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldBatchProductID As Int64)

        Try
            Dim strSqlQuery As String

            strSqlQuery = "DELETE FROM [BatchProduct]" & _
                            " WHERE [fldBatchProductID] = @fldBatchProductID"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSqlQuery, scConnection)

                    scCommand.CommandTimeout = 30
                    ' The ID is bound as a bigint parameter, matching the Fill overloads that look
                    ' up by ID.
                    scCommand.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)

                    ' No transaction is attached, so the statement commits on its own as soon as
                    ' it runs.
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            ' Any SqlException, such as a constraint violation, reaches the caller as an
            ' ApplicationException with the original as InnerException.
            Throw New ApplicationException("clsDbBatchProduct.Delete: Error deleting data from table ""BatchProduct"": " & e.Message, e)
        End Try

    End Sub

#End Region


End Class
