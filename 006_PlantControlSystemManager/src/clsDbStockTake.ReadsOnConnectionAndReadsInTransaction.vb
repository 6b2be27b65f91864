' Reads rows of the StockTake table into typed datasets, typed tables or a single typed row,
' always selecting the same nineteen columns. The filter comes from one of three places:
' caller-supplied SqlParameters, whose names without the '@' become column names in an AND-joined
' WHERE; a single fldStockTakeID value; or no filter at all. The Sort variants append ORDER BY
' text produced by OrderByTerm. The GetDataSet and GetRecord functions run on the bare connection,
' while GetDataRow and GetDataTable also take a transaction, so they read that transaction's
' uncommitted changes. Every failure except ThreadAbortException is rethrown as an
' ApplicationException that keeps the original as its inner exception.
Partial Friend NotInheritable Class clsDbStockTake

#Region " Functions GetDataSet "

    ''' <summary>
    ''' Returns records from database as strongly typed DataSet.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsStockTake

        ' Assigned only inside the Using block. Any earlier failure leaves through a Catch that
        ' throws, so the Return below never sees this variable unset.
        Dim dsDataSet As clsDsStockTake
        Try

            ' Fill matches these result columns to the columns of the dataset's StockTake table by
            ' name. Under the adapter's default MissingSchemaAction, a column name the typed table
            ' lacks is added to that table as an extra column instead of raising an error.
            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], " & _
                            "[fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                            "[fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], " & _
                            "[fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                            "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], " & _
                            "[fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] " & _
                            "FROM [StockTake]"
            ' Each parameter adds one condition, and the conditions are ANDed, so a row must
            ' satisfy every supplied parameter.
            Dim _strParameters As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The column name is taken from the parameter name by stripping '@', and the same
                ' name is used as the SQL placeholder. Without the leading '@', neither the column
                ' nor the placeholder would be valid.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only string values are compared with LIKE, so the caller can embed % or _
                ' wildcards. For example, @fldStockTakeProductCode = "AB%" becomes
                ' "[fldStockTakeProductCode] LIKE @fldStockTakeProductCode". Numbers, dates and
                ' DBNull use '='. A DBNull value gives "= @name", which under default SQL Server
                ' settings matches no row, because equality with NULL is never true.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name. "@fldStockTakeGrade" therefore
                    ' yields the column "[fldStockTakeGrade]".
                    _strParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    _strParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters no WHERE is added, and the whole table is returned.
            If _strParameters.Count > 0 Then
                ' For example, two parameters @fldStockTakeGrade (string) and
                ' @fldStockTakeLocationID (integer) give " WHERE [fldStockTakeGrade] LIKE
                ' @fldStockTakeGrade AND [fldStockTakeLocationID] = @fldStockTakeLocationID".
                strSQL &= " WHERE " & Join(_strParameters.ToArray, " AND ")
            End If

            ' The connection can be closed or open. SqlDataAdapter.Fill opens a closed connection
            ' and closes it again afterwards, and it leaves an open connection open. If the
            ' connection has a pending local transaction, this command carries none and SqlClient
            ' refuses to run it; the GetDataRow and GetDataTable functions exist for that case.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Thirty seconds, the same as the SqlCommand default, set explicitly on every
                ' command in this class.
                scCommand.CommandTimeout = 30
                ' The caller's own parameter objects are added, not copies. SqlClient will not add
                ' a parameter that already belongs to another command's collection, so callers
                ' should build new parameter objects for each call.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' A new dataset is created on every call, and ownership passes to the caller.
                    dsDataSet = New clsDsStockTake
                    ' Rows go into the dataset table named "StockTake". When no row matches, the
                    ' dataset is still returned, with an empty table.
                    sdaDataAdapter.Fill(dsDataSet, "StockTake")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort is passed on unchanged instead of being wrapped like other errors.
            Throw
        Catch exp As Exception
            ' This catch also wraps the missing-'@' ApplicationException thrown above, so callers
            ' see that message nested inside this one.
            Throw New ApplicationException("clsDbStockTake.GetDataSet: Error retrieving data from table ""StockTake"": " & exp.Message, exp)

        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Returns records from database as strongly typed DataSet.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlClient.SqlConnection, _
                                              ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsStockTake

        ' Works like GetDataSetLike, but with sorting added after the filter.
        Dim dsDataSet As clsDsStockTake
        Try

            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], " & _
                            "[fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                            "[fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], " & _
                            "[fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                            "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], " & _
                            "[fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] " & _
                            "FROM [StockTake]"
            ' Builds the WHERE conditions exactly as GetDataSetLike does: LIKE for string values,
            ' '=' for all others.
            Dim _strParameters As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    _strParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    _strParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' The WHERE clause has to be appended before the ORDER BY added below, because SQL
            ' requires that order.
            If _strParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(_strParameters.ToArray, " AND ")
            End If
            ' strOrderBy is added to the SQL text exactly as given and is not a parameter. It must
            ' be a valid ORDER BY list such as "[fldStockTakeDate] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The connection rules are the same as in GetDataSetLike: no pending transaction, and
            ' Fill opens a closed connection on its own.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The parameter objects are attached directly, so the same reuse rule as in
                ' GetDataSetLike applies.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsDataSet = New clsDsStockTake
                    ' The rows arrive in the order given by the ORDER BY text, and the table keeps
                    ' that order.
                    sdaDataAdapter.Fill(dsDataSet, "StockTake")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbStockTake.GetDataSet: Error retrieving data from table ""StockTake"": " & exp.Message, exp)

        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Returns records from database as strongly typed DataSet.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal lngfldStockTakeID As Long) As clsDsStockTake

        ' Stays unset only if an exception is thrown, and every exception path leaves the function
        ' by throwing.
        Dim dsDataSet As clsDsStockTake
        Try

            ' The filter is fixed to one column, so only rows whose fldStockTakeID equals the
            ' argument are returned. The result can be zero rows or more.
            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], " & _
                            "[fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                            "[fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], " & _
                            "[fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                            "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], " & _
                            "[fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] " & _
                            "FROM [StockTake] " & _
                            "WHERE [fldStockTakeID] = @fldStockTakeID"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET type, so a Long is sent as
                ' bigint.
                scCommand.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsDataSet = New clsDsStockTake
                    ' The result is a whole dataset, even when the ID matches a single row.
                    ' Callers read the row from its StockTake table.
                    sdaDataAdapter.Fill(dsDataSet, "StockTake")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbStockTake.GetDataSet: Error retrieving data from table ""StockTake"": " & exp.Message, exp)

        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Returns records from database as strongly typed DataSet.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal lngfldStockTakeID As Long) As clsDsStockTake

        ' Same flow as GetDataSet, with sorting added.
        Dim dsDataSet As clsDsStockTake
        Try

            ' The ORDER BY text from OrderByTerm is placed directly after the fixed ID filter, and
            ' only the ID travels as a parameter.
            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], " & _
                            "[fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                            "[fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], " & _
                            "[fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                            "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], " & _
                            "[fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] " & _
                            "FROM [StockTake] " & _
                            "WHERE [fldStockTakeID] = @fldStockTakeID ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The ID is passed as a parameter, with its type inferred from Long as in
                ' GetDataSet.
                scCommand.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsDataSet = New clsDsStockTake
                    ' Fills the dataset's "StockTake" table, so callers read it exactly as they
                    ' read GetDataSet's result.
                    sdaDataAdapter.Fill(dsDataSet, "StockTake")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbStockTake.GetDataSet: Error retrieving data from table ""StockTake"": " & exp.Message, exp)

        End Try

        Return dsDataSet

    End Function


    ''' <summary>
    ''' Returns records from database as strongly typed DataSet.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                     ByVal lngfldStockTakeID As Long) As clsDsStockTake

        ' Returns the same shape as GetDataSet. The only difference in this code is the name in
        ' the error message.
        Dim dsDataSet As clsDsStockTake
        Try

            ' The same fixed ID filter as GetDataSet.
            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], " & _
                            "[fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                            "[fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], " & _
                            "[fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                            "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], " & _
                            "[fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] " & _
                            "FROM [StockTake] " & _
                            "WHERE [fldStockTakeID] = @fldStockTakeID"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The value is inferred as bigint, so it matches the Long argument without
                ' conversion in this code.
                scCommand.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsDataSet = New clsDsStockTake
                    sdaDataAdapter.Fill(dsDataSet, "StockTake")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' The wrapped message names GetRecord, so callers can tell from the message which
            ' function failed.
            Throw New ApplicationException("clsDbStockTake.GetRecord: Error retrieving data from table ""StockTake"": " & exp.Message, exp)

        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Returns records from database as strongly typed DataSet.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsStockTake

        ' The filter comes from parameters, but every condition is an equality, unlike the Like
        ' variants.
        Dim dsDataSet As clsDsStockTake
        Try

            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], " & _
                            "[fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                            "[fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], " & _
                            "[fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                            "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], " & _
                            "[fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] " & _
                            "FROM [StockTake]"
            ' One equality condition per parameter, joined with AND.
            Dim _strParameters As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' '=' is used even for string values, so % or _ in a string are matched literally
                ' rather than as wildcards. A DBNull value matches no row.
                _strParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With an empty parameter array, the whole table comes back.
            If _strParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(_strParameters.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's parameter objects are attached as they are, so the reuse rule from
                ' GetDataSetLike applies here too.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsDataSet = New clsDsStockTake
                    sdaDataAdapter.Fill(dsDataSet, "StockTake")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbStockTake.GetRecord: Error retrieving data from table ""StockTake"": " & exp.Message, exp)

        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Returns records from database as strongly typed DataSet.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
                                         ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsStockTake

        ' Same WHERE construction and result as GetDataSetLike, reported under the GetRecord name
        ' on failure.
        Dim dsDataSet As clsDsStockTake
        Try

            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], " & _
                            "[fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                            "[fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], " & _
                            "[fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                            "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], " & _
                            "[fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] " & _
                            "FROM [StockTake]"
            Dim _strParameters As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Strings get LIKE and other values '='. Example: a string "%X" for
                ' @fldStockTakeSerial matches any serial ending in X.
                If TypeOf spParam.Value Is String Then
                    _strParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    _strParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If _strParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(_strParameters.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The parameter values are sent separately from the SQL text. Only the names are
                ' spliced into the text.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsDataSet = New clsDsStockTake
                    sdaDataAdapter.Fill(dsDataSet, "StockTake")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' Any error is wrapped, including a parameter name without '@'.
            Throw New ApplicationException("clsDbStockTake.GetRecord: Error retrieving data from table ""StockTake"": " & exp.Message, exp)

        End Try

        Return dsDataSet

    End Function
#End Region

#Region " Functions GetDataRow "

    ''' <summary>
    ''' Returns first row in table that matches criteria.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction) As clsDrStockTake

        ' Stays Nothing when the query returns no rows. Callers therefore have to test the result
        ' for Nothing.
        Dim drRow As clsDrStockTake = Nothing
        Try

            ' No WHERE and no ORDER BY, so every row of the table is read into memory to return
            ' just one.
            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], " & _
                            "[fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                            "[fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], " & _
                            "[fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                            "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], " & _
                            "[fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] " & _
                            "FROM [StockTake]"
            ' The transaction must belong to scConnection. SqlClient requires the command to carry
            ' the connection's pending transaction, and rejects a transaction from another
            ' connection.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' The table is created only to receive the rows. The first row is taken out
                    ' before the Using block ends.
                    Using dtDataTable As New clsDtStockTake
                        sdaDataAdapter.Fill(dtDataTable)
                        ' Without an ORDER BY, which row comes first is whatever order SQL Server
                        ' returns. The order is not defined, so repeated calls may pick different
                        ' rows.
                        If dtDataTable.Rows.Count > 0 Then drRow = CType(dtDataTable.Rows(0), clsDrStockTake)
                    End Using
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbStockTake.GetDataRow: Error retrieving data from table ""StockTake"": " & exp.Message, exp)

        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Returns first row in table that matches criteria.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrStockTake

        ' Returns the first row that matches every parameter exactly, or Nothing when none match.
        Dim drRow As clsDrStockTake = Nothing
        Try

            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], " & _
                            "[fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                            "[fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], " & _
                            "[fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                            "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], " & _
                            "[fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] " & _
                            "FROM [StockTake]"
            Dim _strParameters As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality only, as in the parameter-array GetRecord. Strings are compared
                ' literally.
                _strParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If _strParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(_strParameters.ToArray, " AND ")
            End If

            ' Runs inside the caller's transaction, so rows inserted or changed earlier in that
            ' transaction are visible to this read.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtDataTable As New clsDtStockTake
                        sdaDataAdapter.Fill(dtDataTable)
                        ' All matching rows are fetched, and only the first is kept. Its order
                        ' among the matches is undefined, because there is no ORDER BY.
                        If dtDataTable.Rows.Count > 0 Then drRow = CType(dtDataTable.Rows(0), clsDrStockTake)
                    End Using
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbStockTake.GetDataRow: Error retrieving data from table ""StockTake"": " & exp.Message, exp)

        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Returns first row in table that matches criteria.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal stTransaction As SqlClient.SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrStockTake

        ' Returns the first row found by the LIKE or '=' filter, or Nothing when no row matches.
        Dim drRow As clsDrStockTake = Nothing
        Try

            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], " & _
                            "[fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                            "[fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], " & _
                            "[fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                            "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], " & _
                            "[fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] " & _
                            "FROM [StockTake]"
            Dim _strParameters As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values use LIKE, so a pattern such as "A%" can match several rows; only
                ' one of them is returned below.
                If TypeOf spParam.Value Is String Then
                    _strParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    _strParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If _strParameters.Count > 0 Then
                strSQL &= " WHERE " & Join(_strParameters.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The command carries both the caller's parameters and the transaction.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtDataTable As New clsDtStockTake
                        sdaDataAdapter.Fill(dtDataTable)
                        ' The first row of a possibly larger match set. The row chosen is not
                        ' defined, because there is no ORDER BY.
                        If dtDataTable.Rows.Count > 0 Then drRow = CType(dtDataTable.Rows(0), clsDrStockTake)
                    End Using
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbStockTake.GetDataRow: Error retrieving data from table ""StockTake"": " & exp.Message, exp)

        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Returns first row in table that matches criteria.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                      ByVal lngfldStockTakeID As Long) As clsDrStockTake

        ' Looks up a row by its ID inside a transaction, and returns Nothing when the ID is
        ' absent.
        Dim drRow As clsDrStockTake = Nothing
        Try

            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], " & _
                            "[fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                            "[fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], " & _
                            "[fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                            "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], " & _
                            "[fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] " & _
                            "FROM [StockTake] " & _
                            "WHERE [fldStockTakeID] = @fldStockTakeID"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Sent as bigint, inferred from the Long argument.
                scCommand.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtDataTable As New clsDtStockTake
                        sdaDataAdapter.Fill(dtDataTable)
                        ' If several rows share the ID, only the first returned is kept.
                        If dtDataTable.Rows.Count > 0 Then drRow = CType(dtDataTable.Rows(0), clsDrStockTake)
                    End Using
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbStockTake.GetDataRow: Error retrieving data from table ""StockTake"": " & exp.Message, exp)

        End Try

        Return drRow

    End Function

#End Region

#Region " Functions GetDataTable "

    ''' <summary>
    ''' Returns records from database as strongly typed DataTable.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlClient.SqlTransaction) As clsDtStockTake

        ' Assigned only inside the Using block. Every failure path throws before the Return.
        Dim dtDataTable As clsDtStockTake
        Try

            ' No filter, so the returned table holds every row of StockTake.
            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], " & _
                            "[fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                            "[fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], " & _
                            "[fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                            "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], " & _
                            "[fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] " & _
                            "FROM [StockTake]"
            ' The transaction is required whenever scConnection has one pending. The transaction
            ' must come from that same connection.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' A new table is created on every call, and ownership passes to the caller. An
                    ' empty table means the StockTake table has no rows.
                    dtDataTable = New clsDtStockTake
                    ' Fill fills the typed table directly, so no table name is needed here.
                    sdaDataAdapter.Fill(dtDataTable)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort is passed on unwrapped, as in the other functions.
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbStockTake.GetDataTable: Error retrieving data from table ""StockTake"": " & exp.Message, exp)

        End Try

        Return dtDataTable

    End Function

    ''' <summary>
    ''' Returns records from database as strongly typed DataTable.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlClient.SqlTransaction) As clsDtStockTake

        ' Same flow as GetDataTable, with the ORDER BY text from OrderByTerm appended.
        Dim dtDataTable As clsDtStockTake
        Try

            ' No WHERE, so the ORDER BY follows the FROM clause directly, and every row is
            ' returned sorted.
            Dim strSQL As String = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], " & _
                            "[fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                            "[fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], " & _
                            "[fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                            "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], " & _
                            "[fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] " & _
                            "FROM [StockTake] ORDER BY " & OrderByTerm(strOrderBy)
            ' Reads inside the caller's transaction, so uncommitted changes from that transaction
            ' appear in the sorted result.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtDataTable = New clsDtStockTake
                    ' The table's rows keep the order SQL Server returned them in.
                    sdaDataAdapter.Fill(dtDataTable)
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' The wrapped message keeps the original exception as its inner exception, so the SQL
            ' error text survives for the caller.
            Throw New ApplicationException("clsDbStockTake.GetDataTable: Error retrieving data from table ""StockTake"": " & exp.Message, exp)

        End Try

        Return dtDataTable

    End Function

#End Region

End Class
