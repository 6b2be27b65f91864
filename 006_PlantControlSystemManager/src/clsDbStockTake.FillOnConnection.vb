' Loads rows of the StockTake table into the DataSet table named "StockTake" through a family of
' shared overloads that differ only in how the SELECT is narrowed, ordered and enlisted. Every
' overload starts from the same fixed column list. Some then add a WHERE built from
' caller-supplied SqlParameters, using equality, or LIKE for string values in the Like variants.
' Some add an ORDER BY that must first pass IsValidStockTakeOrderBy, and the result goes through a
' SqlDataAdapter. Overloads taking a SqlTransaction create the command inside it, and the ID
' overloads bind a single @fldStockTakeID; any failure other than a thread abort reaches the
' caller as an ApplicationException wrapping the original.
Partial Friend NotInheritable Class clsDbStockTake

#Region " Public Methods "

#Region " Fill "

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
                           ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' The parameter-name check below also runs inside this Try, so its ApplicationException is
        ' caught by the general Catch and reaches the caller wrapped a second time, with the
        ' original text as InnerException.
        Try

            '
            ' Define the SQL query.
            '
            Dim aspFilters As New List(Of String)

            ' The same column list appears in every overload; a column added to or renamed in the
            ' table has to be changed in each copy so that all variants fill the "StockTake"
            ' DataTable with the same columns.
            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

            ' Each column name is taken from the parameter name itself, so every name must be "@"
            ' plus an existing StockTake column; a name that matches no column passes this loop
            ' and only fails when SQL Server compiles the query.
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Only the leading "@" is checked here; the rest of the name is copied into the
                ' SQL text between brackets.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trim strips "@" from both ends of the name, so "@fldStockTakeSerial" becomes
                ' [fldStockTakeSerial] on the left, and the untouched name is reused on the right
                ' as the placeholder that AddRange binds below.
                aspFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Without this guard an empty ParamArray would leave a dangling " WHERE " and a syntax
            ' error; skipping it returns every row.
            If aspFilters.Count > 0 Then
                strSQL &= " WHERE " & Join(aspFilters.ToArray, " AND ")
            End If

            '
            ' Create Command.
            '
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Each query may run for at most 30 seconds before SqlCommand raises a timeout,
                ' which the general Catch then wraps.
                cmdSelect.CommandTimeout = 30
                ' The parameters attached here are the same objects whose names produced the WHERE
                ' text, so every placeholder in the query has exactly one bound value.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Fill Dataset.
                ' NOTE: The first statement creates the DataAdapter.
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards
                    ' but leaves an already open one open; rows are appended to an existing
                    ' "StockTake" table, or merged by key if that table has a primary key.
                    daAdapter.Fill(dsDataSet, "StockTake")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Rethrowing unchanged keeps a thread abort out of the general Catch below, so it is
            ' never turned into an ApplicationException.
            Throw

        Catch ex As Exception

            ' The original exception is kept as InnerException and its message is appended, so the
            ' caller sees both the table name and the database's own reason.
            Throw New ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & ex.Message, ex)

        End Try

    End Sub

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
                               ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            '
            ' Define the SQL query.
            '
            Dim aspFilters As New List(Of String)

            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                aspFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aspFilters.Count > 0 Then
                strSQL &= " WHERE " & Join(aspFilters.ToArray, " AND ")
            End If

            ' The sort text is concatenated into the SQL rather than bound, because a SQL
            ' parameter can carry only a value, not a column name, so it must pass the pattern
            ' check first; a rejected value throws before any command is created.
            If Not IsValidStockTakeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' ORDER BY must follow the WHERE, which is why the sort is appended only after the
            ' filter text is complete.
            strSQL &= " ORDER BY " & strOrderBy

            '
            ' Create Command.
            '
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Fill Dataset.
                ' NOTE: The first statement creates the DataAdapter.
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "StockTake")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' The message prefix reads clsDbStockTake.Fill in every overload, this one included,
            ' so the InnerException and stack trace are what show which variant failed.
            Throw New ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " FillLike "

    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
                               ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            '
            ' Define the SQL query.
            '
            Dim aspFilters As New List(Of String)

            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The test looks at the runtime type of Value, so Nothing, DBNull, numbers and
                ' dates all take the "=" branch, while a numeric-looking string such as "123" is
                ' still compared with LIKE.
                If TypeOf spParam.Value Is String Then
                    aspFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aspFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aspFilters.Count > 0 Then
                strSQL &= " WHERE " & Join(aspFilters.ToArray, " AND ")
            End If

            '
            ' Create Command.
            '
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Fill Dataset.
                ' NOTE: The first statement creates the DataAdapter.
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' A LIKE filter can match many rows, and all of them are added to the one
                    ' "StockTake" table in a single Fill call.
                    daAdapter.Fill(dsDataSet, "StockTake")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' A LIKE pattern the server cannot evaluate, or a wrong column name, arrives here and
            ' is wrapped with the same prefix as the other overloads.
            Throw New ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Combines FillLike's mixed LIKE and "=" filter with FillSort's checked ORDER BY, appending
    ''' the sort last because SQL requires it after the WHERE.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
                                   ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            '
            ' Define the SQL query.
            '
            Dim aspFilters As New List(Of String)

            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' With "@fldStockTakeProductDescription" = "%cod%" and "@fldStockTakeLocationID" =
                ' 2, the filter becomes [fldStockTakeProductDescription] LIKE
                ' @fldStockTakeProductDescription AND [fldStockTakeLocationID] =
                ' @fldStockTakeLocationID.
                If TypeOf spParam.Value Is String Then
                    aspFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aspFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aspFilters.Count > 0 Then
                strSQL &= " WHERE " & Join(aspFilters.ToArray, " AND ")
            End If

            ' The check runs after the WHERE is built but still before the command exists, so a
            ' bad sort never reaches the database.
            If Not IsValidStockTakeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            strSQL &= " ORDER BY " & strOrderBy

            '
            ' Create Command.
            '
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Fill Dataset.
                ' NOTE: The first statement creates the DataAdapter.
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "StockTake")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Fill By ID "

    ''' <summary>
    ''' Loads rows whose fldStockTakeID equals the given value; an ID that matches nothing adds no
    ''' rows, and Fill still creates the "StockTake" table from the result's columns if the DataSet
    ''' lacks it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldStockTakeID As Long)

        Try

            '
            ' Define the SQL query.
            '
            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] WHERE [fldStockTakeID] = @fldStockTakeID"

            '
            ' Create Command.
            '
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdSelect.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.BigInt from the Long, and the name must match the
                ' @fldStockTakeID placeholder already written into the query text.
                cmdSelect.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)

                ' Fill Dataset.
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "StockTake")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Unlike the ParamArray overloads, this one checks strOrderBy before building anything, so an
    ''' invalid sort fails before the SQL text exists.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldStockTakeID As Long)

        Try

            If Not IsValidStockTakeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            '
            ' Define the SQL query.
            '
            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] WHERE [fldStockTakeID] = @fldStockTakeID ORDER BY " & strOrderBy

            '
            ' Create Command.
            '
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdSelect.CommandTimeout = 30
                ' Only the ID is bound; the sort text is already part of the query string built
                ' above.
                cmdSelect.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)

                ' Fill Dataset.
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "StockTake")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Fill With Transaction "

    ''' <summary>
    ''' Loads the whole table with no filter, inside stTransaction; SqlClient refuses to run a
    ''' command without its connection's pending transaction, so stTransaction must belong to
    ''' scConnection and still be open.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

        Try

            '
            ' Define the SQL query.
            '
            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

            '
            ' Create Command.
            '
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' The timeout applies to this command only and does not change the transaction.
                cmdSelect.CommandTimeout = 30

                ' Fill Dataset.
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Because the command runs inside the transaction, changes made earlier in
                    ' that same transaction are returned here even before they are committed.
                    daAdapter.Fill(dsDataSet, "StockTake")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Reads the whole table, sorted, inside the transaction; the sort text is checked before the
    ''' query string is built, as in the ID overload above.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

        Try

            If Not IsValidStockTakeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            '
            ' Define the SQL query.
            '
            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] ORDER BY " & strOrderBy

            '
            ' Create Command.
            '
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdSelect.CommandTimeout = 30

                ' Fill Dataset.
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "StockTake")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Transaction-bound counterpart of the parameter-filtered Fill: the WHERE is built the same
    ''' way, and only the command is created with stTransaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                           ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            '
            ' Define the SQL query.
            '
            Dim aspFilters As New List(Of String)

            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                aspFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aspFilters.Count > 0 Then
                strSQL &= " WHERE " & Join(aspFilters.ToArray, " AND ")
            End If

            '
            ' Create Command.
            '
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Fill Dataset.
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' As in the other transaction overloads, whether the connection is opened or
                    ' closed here depends on its state on entry, and a connection that has a
                    ' transaction is normally already open.
                    daAdapter.Fill(dsDataSet, "StockTake")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Transaction-bound counterpart of the filtered FillSort, with the same order of steps: build
    ''' the WHERE, check the sort, then append ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                               ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            '
            ' Define the SQL query.
            '
            Dim aspFilters As New List(Of String)

            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                aspFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aspFilters.Count > 0 Then
                strSQL &= " WHERE " & Join(aspFilters.ToArray, " AND ")
            End If

            If Not IsValidStockTakeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' The sort was accepted by the pattern check just above, so it is safe to append as
            ' literal SQL text.
            strSQL &= " ORDER BY " & strOrderBy

            '
            ' Create Command.
            '
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Fill Dataset.
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "StockTake")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Transaction-bound counterpart of FillLike: string values are compared with LIKE and all
    ''' others with "=", and the command runs inside stTransaction.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                               ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            '
            ' Define the SQL query.
            '
            Dim aspFilters As New List(Of String)

            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    ' LIKE is chosen per parameter, so one call can mix pattern matches on text
                    ' columns with exact matches on numeric or date columns.
                    aspFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aspFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aspFilters.Count > 0 Then
                strSQL &= " WHERE " & Join(aspFilters.ToArray, " AND ")
            End If

            '
            ' Create Command.
            '
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Fill Dataset.
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "StockTake")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Transaction-bound counterpart of FillLikeSort, combining the mixed LIKE and "=" filter with
    ''' a checked ORDER BY inside stTransaction.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                                   ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            '
            ' Define the SQL query.
            '
            Dim aspFilters As New List(Of String)

            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    aspFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aspFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aspFilters.Count > 0 Then
                strSQL &= " WHERE " & Join(aspFilters.ToArray, " AND ")
            End If

            ' A failed check throws inside the Try and is wrapped by the general Catch, so the
            ' caller sees "Invalid sort expression" as the InnerException.
            If Not IsValidStockTakeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            strSQL &= " ORDER BY " & strOrderBy

            '
            ' Create Command.
            '
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                ' Fill Dataset.
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "StockTake")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Reads rows by ID inside stTransaction, so a row inserted or changed earlier in the same
    ''' transaction is returned with its uncommitted values.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldStockTakeID As Long)

        Try

            '
            ' Define the SQL query.
            '
            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] WHERE [fldStockTakeID] = @fldStockTakeID"

            '
            ' Create Command.
            '
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdSelect.CommandTimeout = 30
                ' Bound the same way as the ID overload without a transaction, with no ParamArray
                ' and no ORDER BY.
                cmdSelect.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)

                ' Fill Dataset.
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "StockTake")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Errors here include SqlClient's complaint about a transaction that has already been
            ' committed or rolled back, and they are wrapped with the same prefix as every other
            ' overload.
            Throw New ApplicationException("clsDbStockTake.Fill: Error retrieving data from table ""StockTake"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#End Region

#Region " Private Methods "

    ' Allows only column names, brackets, dots, commas, spaces and sort keywords in a sort expression.
    Private Shared Function IsValidStockTakeOrderBy(ByVal strOrderBy As String) As Boolean
        ' Returns False for Nothing before the regex runs, and an empty string fails because "+"
        ' needs at least one character. Any list of column names, each with an optional ASC or
        ' DESC, passes, so "[fldStockTakeDate] DESC, [fldStockTakeID]" is accepted, while a
        ' semicolon, quote, hyphen or parenthesis makes it fail.
        Return strOrderBy IsNot Nothing AndAlso System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern)
    End Function

#End Region

End Class
