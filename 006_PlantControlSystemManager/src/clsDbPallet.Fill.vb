Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPallet

#Region "Table Fill Methods"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a collection of Pallet objects from the database.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to store the result set in.</param>
    ''' <remarks>This method will create an SQL connection using the connection string
    ''' found in the application settings.</remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldPalletID As Int64)

        Try

            ' The query loads only the row whose key equals lngfldPalletID; an unknown ID adds no
            ' rows and raises no error.
            Dim strSQL As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' This overload owns its connection: it opens one from
                ' Connection.PcsConnectionString, and the Using disposes it even when Fill throws.
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' A query running longer than 30 seconds fails with a SqlException, which the
                    ' catch below wraps.
                    scCommand.CommandTimeout = 30

                    'Add parameters
                    scCommand.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Rows are added to any existing "Pallet" table in the DataSet. Matching
                        ' rows are replaced only when that table already has a primary key;
                        ' otherwise repeated fills duplicate rows.
                        sdaDataAdapter.Fill(dsDataSet, "Pallet")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            ' The abort is rethrown as itself so the general catch below does not turn it into an
            ' ApplicationException.
            Throw

        Catch ex As Exception

            ' Every other failure, including SQL errors, timeouts and rejected sort strings, is
            ' rethrown as ApplicationException with the original kept as InnerException.
            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & ex.Message, ex)

        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a collection of Pallet objects from the database.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to store the result set in.</param>
    ''' <remarks>This method will create an SQL connection using the connection string
    ''' found in the application settings.</remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldPalletID As Int64)

        Try

            ' ValidateOrderBy runs inside the Try, so an invalid sort string surfaces through the
            ' same wrapped ApplicationException as a database error.
            Dim strSQL As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID ORDER BY " & ValidateOrderBy(strOrderBy)

            ' This overload owns its connection: it opens one from Connection.PcsConnectionString,
            ' and the Using disposes it even when Fill throws.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    'Add parameters
                    scCommand.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "Pallet")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' The message always names Fill; the InnerException holds the original error.
            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & ex.Message, ex)

        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a collection of Pallet objects from the database.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to store the result set in.</param>
    ''' <param name="scConnection">An SqlConnection to use when interacting with the database.</param>
    ''' <remarks>This method will not create its own SqlConnection but will
    ''' use an existing one.</remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlClient.SqlConnection)

        Try

            ' With no WHERE clause, every Pallet row is loaded.
            Dim strSQL As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            ' If scConnection has a pending transaction, a command without that transaction makes
            ' Fill throw InvalidOperationException. Inside a transaction, use the overloads that
            ' take stTransaction.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' SqlDataAdapter.Fill opens the connection if it is closed and closes it again
                    ' afterwards, so the caller's connection is left in the state it was passed
                    ' in.
                    sdaDataAdapter.Fill(dsDataSet, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & ex.Message, ex)

        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a collection of Pallet objects from the database.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to store the result set in.</param>
    ''' <param name="scConnection">An SqlConnection to use when interacting with the database.</param>
    ''' <remarks>This method will not create its own SqlConnection but will
    ''' use an existing one.</remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection)

        Try

            ' With no WHERE clause, the whole table is loaded and then sorted by the validated
            ' column list.
            Dim strSQL As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & ex.Message, ex)

        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a collection of Pallet objects from the database.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to store the result set in.</param>
    ''' <param name="scConnection">An SqlConnection to use when interacting with the database.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <remarks>This method will not create its own SqlConnection but will
    ''' use an existing one. This method is not intended to be used with a
    ''' WHERE clause comprised of LIKE predicates. Specify exact matches
    ''' only for each field/SqlParameter.</remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            'Add filters to WHERE clause
            For Each spParam In aspParams
                ' This is checked before any SQL is built because the column name is derived from
                ' the parameter name. A missing '@' throws here and reaches the caller re-wrapped
                ' by the outer catch.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name with '@' trimmed from both ends, so
                ' "@fldPalletBayCode" yields "[fldPalletBayCode] = @fldPalletBayCode". Each
                ' parameter name must therefore equal a Pallet column name, or the server rejects
                ' the query.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'Add WHERE clause to SQL
            If lstWhere.Count > 0 Then
                ' Filters are joined with AND, so a row must satisfy every parameter. An empty
                ' ParamArray leaves out the WHERE clause and loads the whole table.
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' An SqlParameter can belong to only one SqlParameterCollection, and it stays
                ' attached after the command is disposed. Each call therefore needs new
                ' SqlParameter objects; passing the same ones again makes AddRange throw.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & ex.Message, ex)

        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a collection of Pallet objects from the database.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to store the result set in.</param>
    ''' <param name="scConnection">An SqlConnection to use when interacting with the database.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <remarks>This method will not create its own SqlConnection but will
    ''' use an existing one. This method is not intended to be used with a
    ''' WHERE clause comprised of LIKE predicates. Specify exact matches
    ''' only for each field/SqlParameter.</remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            'Add filters to WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name without its '@', so the name must match a
                ' Pallet column.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'Add WHERE clause to SQL
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' ORDER BY must follow the WHERE clause, so it is appended only after the filters.
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Each call needs new SqlParameter objects, because parameters already held by
                ' another command's collection make AddRange throw.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & ex.Message, ex)

        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a collection of Pallet objects from the database.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to store the result set in.</param>
    ''' <param name="scConnection">An SqlConnection to use when interacting with the database.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <remarks>This method will not create its own SqlConnection but will
    ''' use an existing one. This method is not intended to be used with a
    ''' WHERE clause comprised of exact matches. Specify LIKE predicates
    ''' only for each field/SqlParameter.</remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            'Add filters to WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values become LIKE, so the caller puts the wildcards in the value
                ' itself. "AB%" matches every value starting with AB, and a value with no % or _
                ' behaves as an exact match. Non-string values, including DBNull, fall back to
                ' "=". Under the default ANSI_NULLS setting, "= NULL" matches no rows.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add WHERE clause to SQL
            If lstWhere.Count > 0 Then
                ' Filters are joined with AND. With no parameters there is no WHERE clause and
                ' every row is loaded.
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & ex.Message, ex)

        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a collection of Pallet objects from the database.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to store the result set in.</param>
    ''' <param name="scConnection">An SqlConnection to use when interacting with the database.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <remarks>This method will not create its own SqlConnection but will
    ''' use an existing one. This method is not intended to be used with a
    ''' WHERE clause comprised of exact matches. Specify LIKE predicates
    ''' only for each field/SqlParameter.</remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            'Add filters to WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values become LIKE with the caller's own wildcards, and all other values,
                ' including DBNull, become "=".
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add WHERE clause to SQL
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' ORDER BY must follow the WHERE clause, so it is appended only after the filters.
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & ex.Message, ex)

        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a collection of Pallet objects from the database.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to store the result set in.</param>
    ''' <param name="scConnection">An SqlConnection to use when interacting with the database.</param>
    ''' <param name="lngfldPalletID">Primary key field.</param>
    ''' <remarks>This method will not create its own SqlConnection but will
    ''' use an existing one.</remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal lngfldPalletID As Int64)

        Try

            ' The query loads only the row whose key equals lngfldPalletID on the caller's
            ' connection; an unknown ID adds no rows.
            Dim strSQL As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                'Add parameters
                scCommand.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & ex.Message, ex)

        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a collection of Pallet objects from the database.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to store the result set in.</param>
    ''' <param name="scConnection">An SqlConnection to use when interacting with the database.</param>
    ''' <param name="lngfldPalletID">Primary key field.</param>
    ''' <remarks>This method will not create its own SqlConnection but will
    ''' use an existing one.</remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal lngfldPalletID As Int64)

        Try

            Dim strSQL As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] WHERE [fldPalletID] = @fldPalletID ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                'Add parameters
                scCommand.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & ex.Message, ex)

        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a collection of Pallet objects from the database.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to store the result set in.</param>
    ''' <param name="scConnection">An SqlConnection to use when interacting with the database.</param>
    ''' <param name="stTransaction">An SqlTransaction to use when interacting with the database.</param>
    ''' <remarks>This method will not create its own SqlConnection but will
    ''' use an existing one. The SqlTransaction object will be associated with
    ''' the SqlCommand object for this method.</remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction)

        Try

            ' With no WHERE clause, every Pallet row visible inside stTransaction is loaded.
            Dim strSQL As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            ' stTransaction must belong to scConnection. SqlClient rejects a command whose
            ' transaction was started on a different connection.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & ex.Message, ex)

        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a collection of Pallet objects from the database.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to store the result set in.</param>
    ''' <param name="scConnection">An SqlConnection to use when interacting with the database.</param>
    ''' <param name="stTransaction">An SqlTransaction to use when interacting with the database.</param>
    ''' <remarks>This method will not create its own SqlConnection but will
    ''' use an existing one. The SqlTransaction object will be associated with
    ''' the SqlCommand object for this method.</remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction)

        Try

            Dim strSQL As String = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet] ORDER BY " & ValidateOrderBy(strOrderBy)

            ' stTransaction must belong to scConnection, or SqlClient rejects the command.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & ex.Message, ex)

        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a collection of Pallet objects from the database.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to store the result set in.</param>
    ''' <param name="scConnection">An SqlConnection to use when interacting with the database.</param>
    ''' <param name="stTransaction">An SqlTransaction to use when interacting with the database.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <remarks>This method will not create its own SqlConnection but will
    ''' use an existing one. The SqlTransaction object will be associated with
    ''' the SqlCommand object for this method.</remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            'Add filters to WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name without its '@', so the name must match a
                ' Pallet column.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'Add WHERE clause to SQL
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' stTransaction must belong to scConnection, or SqlClient rejects the command.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Each call needs new SqlParameter objects, because parameters already held by
                ' another command's collection make AddRange throw.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & ex.Message, ex)

        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a collection of Pallet objects from the database.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to store the result set in.</param>
    ''' <param name="scConnection">An SqlConnection to use when interacting with the database.</param>
    ''' <param name="stTransaction">An SqlTransaction to use when interacting with the database.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <remarks>This method will not create its own SqlConnection but will
    ''' use an existing one. The SqlTransaction object will be associated with
    ''' the SqlCommand object for this method.</remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            'Add filters to WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'Add WHERE clause to SQL
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' ORDER BY must follow the WHERE clause, so it is appended only after the filters.
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & ex.Message, ex)

        End Try

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a collection of Pallet objects from the database.
    ''' </summary>
    ''' <param name="dsDataSet">A DataSet to store the result set in.</param>
    ''' <param name="scConnection">An SqlConnection to use when interacting with the database.</param>
    ''' <param name="stTransaction">An SqlTransaction to use when interacting with the database.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <remarks>This method will not create its own SqlConnection but will
    ''' use an existing one. The SqlTransaction object will be associated with
    ''' the SqlCommand object for this method.</remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [fldPalletID], [fldPalletQuantity], [fldPalletWeight], [fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], [fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], [fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], [PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake] FROM [Pallet]"

            'Add filters to WHERE clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values become LIKE with the caller's own wildcards, and all other values,
                ' including DBNull, become "=".
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add WHERE clause to SQL
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' stTransaction must belong to scConnection, or SqlClient rejects the command.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Pallet")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPallet.Fill: Error retrieving data from table ""Pallet"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

End Class
