' Reads rows of the StockTake table into typed ADO.NET containers over a SqlConnection that the
' caller supplies. Every method builds one SELECT of the same nineteen columns and runs it through
' a SqlDataAdapter into a new clsDtStockTake table or clsDsStockTake data set. Some methods also
' add a parameterised WHERE clause: one overload filters on the ID, and the others build one
' condition per caller parameter. Sort variants append an ORDER BY that is first passed through
' CheckOrderBy. Any failure except a thread abort comes back as an ApplicationException that wraps
' the original error.
Partial Friend NotInheritable Class clsDbStockTake

#Region " Select Functions "

#Region " Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldStockTakeID As Int64) As clsDbStockTake.clsDrStockTake "

    ''' <summary>
    ''' Returns the single StockTake row whose fldStockTakeID equals the given ID, or Nothing when
    ''' no row matches. It fills a temporary typed table and hands back its first row.
    ''' </summary>
    Friend Shared Function _
        GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal lngfldStockTakeID As Int64) As clsDBStockTake.clsDrStockTake

        ' Stays Nothing unless the fill produces at least one row, so Nothing is the "not found"
        ' result.
        Dim dr As clsDBStockTake.clsDrStockTake = Nothing

        Try

            ' The ID is sent as the @fldStockTakeID parameter rather than concatenated into the
            ' text, so the statement text is the same for every ID.
            Dim strSQL As String = _
                "SELECT [fldStockTakeID], [fldStockTakeProductDescription], " & _
                "[fldStockTakeProductPackage], [fldStockTakeProductWeight], " & _
                "[fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                "[fldStockTakeProductBarCode], [fldStockTakeGrade], " & _
                "[fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], " & _
                "[fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], " & _
                "[fldStockTakeDate], [fldStockTakeSerial], " & _
                "[fldStockTakeLocationID], [StockTakeScannedCode] " & _
                "FROM [StockTake] " & _
                "WHERE [fldStockTakeID] = @fldStockTakeID"

            ' The command uses the caller's connection as is and never opens or closes it itself.
            ' Any transaction rules that apply to that connection are the caller's concern.
            Using scCommand As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strSQL, scConnection)

                ' Thirty seconds. A query that runs longer raises a SqlException, which the
                ' generic catch below wraps.
                scCommand.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the Int64 argument, so the value is sent
                ' as bigint.
                scCommand.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)

                ' SqlDataAdapter.Fill opens a closed connection for the fill and closes it again.
                ' It leaves an already open connection open, so a caller can batch several reads
                ' on one open connection.
                Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    Using dt As New clsDBStockTake.clsDtStockTake

                        ' When the ID matches nothing, Fill adds no rows, and the count check
                        ' below keeps dr as Nothing instead of indexing an empty collection.
                        sdaAdapter.Fill(dt)

                        ' Only the first row is taken. Extra rows, if the ID were not unique,
                        ' would be ignored.
                        If dt.Rows.Count > 0 Then
                            ' The cast relies on clsDtStockTake producing clsDrStockTake rows. If
                            ' it did not, the InvalidCastException would be wrapped by the catch
                            ' below. The row keeps its link to dt after the Using block ends.
                            dr = CType(dt.Rows(0), clsDBStockTake.clsDrStockTake)
                        End If

                    End Using
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not turned into an
            ' ApplicationException like the other errors.
            Throw
        Catch Exp As Exception

            ' The original exception is kept as InnerException, and its message is appended after
            ' the method prefix, so callers can still reach the SqlException details.
            Throw New ApplicationException( _
                "clsDbStockTake.GetDataRow: Error retrieving data " & _
                "from table ""StockTake"": " & Exp.Message, Exp)

        End Try

        ' The return sits after the Try block, so it runs only when no exception escaped.
        Return dr

    End Function

#End Region

#Region " Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDbStockTake.clsDtStockTake "

    ''' <summary>
    ''' Returns every row of StockTake in the order the server chooses, because no WHERE or ORDER BY
    ''' is sent. An empty table yields an empty clsDtStockTake, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection _
        ) As clsDBStockTake.clsDtStockTake

        Try

            Dim strSQL As String = _
                "SELECT [fldStockTakeID], [fldStockTakeProductDescription], " & _
                "[fldStockTakeProductPackage], [fldStockTakeProductWeight], " & _
                "[fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                "[fldStockTakeProductBarCode], [fldStockTakeGrade], " & _
                "[fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], " & _
                "[fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], " & _
                "[fldStockTakeDate], [fldStockTakeSerial], " & _
                "[fldStockTakeLocationID], [StockTakeScannedCode] " & _
                "FROM [StockTake]"

            Using scCommand As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    ' The function name serves as the result variable. It is assigned before Fill
                    ' so that Fill has a table to load, and it is what the function returns when
                    ' the Try completes.
                    GetDataTable = New clsDBStockTake.clsDtStockTake
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException( _
                "clsDbStockTake.GetDataTable: Error retrieving data " & _
                "from table ""StockTake"": " & Exp.Message, Exp)

        End Try

    End Function

#End Region

#Region " Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDbStockTake.clsDtStockTake "

    ''' <summary>
    ''' Same as the unfiltered GetDataTable, but the rows are sorted by the clause that CheckOrderBy
    ''' returns for strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection _
        ) As clsDBStockTake.clsDtStockTake

        Try

            ' CheckOrderBy runs while the SQL text is being built, before any command exists. An
            ' invalid clause therefore throws without touching the database, and the catch below
            ' wraps that exception.
            Dim strSQL As String = _
                "SELECT [fldStockTakeID], [fldStockTakeProductDescription], " & _
                "[fldStockTakeProductPackage], [fldStockTakeProductWeight], " & _
                "[fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                "[fldStockTakeProductBarCode], [fldStockTakeGrade], " & _
                "[fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], " & _
                "[fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], " & _
                "[fldStockTakeDate], [fldStockTakeSerial], " & _
                "[fldStockTakeLocationID], [StockTakeScannedCode] " & _
                "FROM [StockTake] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDBStockTake.clsDtStockTake
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException( _
                "clsDbStockTake.GetDataTable: Error retrieving data " & _
                "from table ""StockTake"": " & Exp.Message, Exp)

        End Try

    End Function

#End Region

#Region " Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbStockTake.clsDtStockTake "

    ''' <summary>
    ''' Returns the StockTake rows that match every supplied parameter by equality. Each parameter's
    ''' name, minus the @, is used as the column name. With no parameters, all rows are returned.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDBStockTake.clsDtStockTake

        Try

            ' Collects one condition string per parameter. The conditions are joined into the
            ' WHERE clause after the loop.
            Dim strWhere As New System.Collections.Generic.List(Of String)
            Dim strSQL As String

            strSQL = _
                "SELECT [fldStockTakeID], [fldStockTakeProductDescription], " & _
                "[fldStockTakeProductPackage], [fldStockTakeProductWeight], " & _
                "[fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                "[fldStockTakeProductBarCode], [fldStockTakeGrade], " & _
                "[fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], " & _
                "[fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], " & _
                "[fldStockTakeDate], [fldStockTakeSerial], " & _
                "[fldStockTakeLocationID], [StockTakeScannedCode] " & _
                "FROM [StockTake]"

            ' A ParamArray call with no arguments gives an empty array, so the loop does nothing,
            ' strWhere stays empty and no WHERE is added.
            For Each sqlParam As SqlClient.SqlParameter In aspParams

                ' The name must begin with @ because that same text becomes the SQL variable in
                ' the condition. Thrown inside the Try, this error reaches the caller wrapped in
                ' the generic "Error retrieving data" exception.
                If Not sqlParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & sqlParam.ParameterName)

                End If

                ' Trim removes @ characters from both ends of the name to get the column. For
                ' example, "@fldStockTakeGrade" becomes "[fldStockTakeGrade] =
                ' @fldStockTakeGrade". The column is not checked against the SELECT list, so an
                ' unknown name fails on the server.
                strWhere.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & sqlParam.ParameterName)

            Next

            If strWhere.Count > 0 Then

                ' Conditions are combined only with AND. For "@fldStockTakeGrade" and
                ' "@fldStockTakeLocationID", this appends " WHERE [fldStockTakeGrade] =
                ' @fldStockTakeGrade AND [fldStockTakeLocationID] = @fldStockTakeLocationID".
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            End If

            Using scCommand As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                ' The caller's own SqlParameter objects are attached to the command, so their
                ' names, types and values are sent exactly as built. The names must match the
                ' variables written into the WHERE text above.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    ' A new typed table is created for each call, so results never mix with
                    ' earlier calls.
                    GetDataTable = New clsDBStockTake.clsDtStockTake
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException( _
                "clsDbStockTake.GetDataTable: Error retrieving data " & _
                "from table ""StockTake"": " & Exp.Message, Exp)

        End Try

    End Function

#End Region

#Region " Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbStockTake.clsDtStockTake "

    ''' <summary>
    ''' Combines the equality filter of the ParamArray GetDataTable with a validated ORDER BY. With
    ''' no parameters, the result is the whole table sorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDBStockTake.clsDtStockTake

        Try

            Dim strWhere As New System.Collections.Generic.List(Of String)
            Dim strSQL As String

            strSQL = _
                "SELECT [fldStockTakeID], [fldStockTakeProductDescription], " & _
                "[fldStockTakeProductPackage], [fldStockTakeProductWeight], " & _
                "[fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                "[fldStockTakeProductBarCode], [fldStockTakeGrade], " & _
                "[fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], " & _
                "[fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], " & _
                "[fldStockTakeDate], [fldStockTakeSerial], " & _
                "[fldStockTakeLocationID], [StockTakeScannedCode] " & _
                "FROM [StockTake]"

            ' Same validation and condition building as the unsorted overload. Every name needs a
            ' leading @, and each parameter adds one equality condition.
            For Each sqlParam As SqlClient.SqlParameter In aspParams

                If Not sqlParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & sqlParam.ParameterName)

                End If

                ' Example: "@fldStockTakeSerial" adds "[fldStockTakeSerial] = @fldStockTakeSerial"
                ' to the list.
                strWhere.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & sqlParam.ParameterName)
            Next

            ' The WHERE is added only when at least one condition exists. Otherwise the query goes
            ' straight to ORDER BY.
            If strWhere.Count > 0 Then

                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            End If

            ' ORDER BY must follow the WHERE in T-SQL, so it is appended only after the conditions
            ' have been joined.
            strSQL += " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                ' The parameters are added after the text is final. The order of the parameters
                ' does not matter, because they are matched by name.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDBStockTake.clsDtStockTake
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException( _
                "clsDbStockTake.GetDataTable: Error retrieving data " & _
                "from table ""StockTake"": " & Exp.Message, Exp)

        End Try

    End Function

#End Region

#Region " Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbStockTake.clsDtStockTake "

    ''' <summary>
    ''' Like the ParamArray GetDataTable, except that parameters holding a String value are compared
    ''' with LIKE. The caller can therefore put SQL wildcards such as % or _ in the value.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDBStockTake.clsDtStockTake

        Try

            Dim strWhere As New System.Collections.Generic.List(Of String)
            Dim strSQL As String

            strSQL = _
                "SELECT [fldStockTakeID], [fldStockTakeProductDescription], " & _
                "[fldStockTakeProductPackage], [fldStockTakeProductWeight], " & _
                "[fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                "[fldStockTakeProductBarCode], [fldStockTakeGrade], " & _
                "[fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], " & _
                "[fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], " & _
                "[fldStockTakeDate], [fldStockTakeSerial], " & _
                "[fldStockTakeLocationID], [StockTakeScannedCode] " & _
                "FROM [StockTake]"

            ' Each parameter is checked and then turned into a LIKE or an equality condition,
            ' depending on the runtime type of its Value.
            For Each sqlParam As SqlClient.SqlParameter In aspParams

                If Not sqlParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & sqlParam.ParameterName)

                End If

                ' The choice depends on Value alone, not on the parameter's declared SqlDbType. A
                ' string value compared with LIKE and no wildcard matches only the same text.
                If TypeOf sqlParam.Value Is String Then

                    ' Example: "@fldStockTakeProductDescription" with the value "%cod%" adds
                    ' "[fldStockTakeProductDescription] LIKE @fldStockTakeProductDescription",
                    ' which matches descriptions containing "cod".
                    strWhere.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & sqlParam.ParameterName)

                Else

                    ' Numbers, dates and any other non-String value, including DBNull.Value, fall
                    ' through to an equality test.
                    strWhere.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & sqlParam.ParameterName)

                End If

            Next

            ' All conditions, whether LIKE or equality, are joined with AND, so a row must satisfy
            ' every one of them.
            If strWhere.Count > 0 Then

                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            End If

            Using scCommand As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                ' The values, including any wildcards, travel as parameters. Only the column names
                ' and variable names are written into the statement text.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsDBStockTake.clsDtStockTake
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException( _
                "clsDbStockTake.GetDataTable: Error retrieving data " & _
                "from table ""StockTake"": " & Exp.Message, Exp)

        End Try

    End Function

#End Region

#Region " Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbStockTake.clsDtStockTake "

    ''' <summary>
    ''' Combines the mixed LIKE and equality filter of GetDataTableLike with a sort clause checked
    ''' by CheckOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDBStockTake.clsDtStockTake

        Try

            Dim strWhere As New System.Collections.Generic.List(Of String)
            Dim strSQL As String

            strSQL = _
                "SELECT [fldStockTakeID], [fldStockTakeProductDescription], " & _
                "[fldStockTakeProductPackage], [fldStockTakeProductWeight], " & _
                "[fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                "[fldStockTakeProductBarCode], [fldStockTakeGrade], " & _
                "[fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], " & _
                "[fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], " & _
                "[fldStockTakeDate], [fldStockTakeSerial], " & _
                "[fldStockTakeLocationID], [StockTakeScannedCode] " & _
                "FROM [StockTake]"

            ' Rejects any parameter name without a leading @ before building its condition. As in
            ' the other overloads, the exception is wrapped by the generic catch.
            For Each sqlParam As SqlClient.SqlParameter In aspParams

                If Not sqlParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & sqlParam.ParameterName)

                End If

                ' String values get LIKE and all other values get =, exactly as in
                ' GetDataTableLike.
                If TypeOf sqlParam.Value Is String Then

                    strWhere.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & sqlParam.ParameterName)

                Else

                    strWhere.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & sqlParam.ParameterName)

                End If

            Next

            ' With no parameters, this produces an unfiltered, sorted read of the whole table.
            If strWhere.Count > 0 Then

                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            End If

            ' The sort clause goes last because T-SQL requires ORDER BY after WHERE.
            strSQL += " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLikeSort = New clsDBStockTake.clsDtStockTake
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException( _
                "clsDbStockTake.GetDataTable: Error retrieving data " & _
                "from table ""StockTake"": " & Exp.Message, Exp)

        End Try

    End Function

#End Region

#Region " Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldStockTakeID As Int64) As clsDbStockTake.clsDtStockTake "

    ''' <summary>
    ''' Same query as GetDataRow, but it returns the whole filled table. A missing ID gives an empty
    ''' clsDtStockTake instead of Nothing, so callers check Rows.Count.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal lngfldStockTakeID As Int64) As clsDBStockTake.clsDtStockTake

        Try

            Dim strSQL As String = _
                "SELECT [fldStockTakeID], [fldStockTakeProductDescription], " & _
                "[fldStockTakeProductPackage], [fldStockTakeProductWeight], " & _
                "[fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                "[fldStockTakeProductBarCode], [fldStockTakeGrade], " & _
                "[fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], " & _
                "[fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], " & _
                "[fldStockTakeDate], [fldStockTakeSerial], " & _
                "[fldStockTakeLocationID], [StockTakeScannedCode] " & _
                "FROM [StockTake] " & _
                "WHERE [fldStockTakeID] = @fldStockTakeID"

            Using scCommand As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                ' As in GetDataRow, the Int64 argument makes the parameter a bigint.
                scCommand.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)

                Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsDBStockTake.clsDtStockTake
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException( _
                "clsDbStockTake.GetDataTable: Error retrieving data " & _
                "from table ""StockTake"": " & Exp.Message, Exp)

        End Try

    End Function

#End Region

#Region " Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldStockTakeID As Int64) As clsDbStockTake.clsDtStockTake "

    ''' <summary>
    ''' ID lookup with an ORDER BY. Because the WHERE matches on fldStockTakeID, the sort only
    ''' matters if more than one row shares that ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal lngfldStockTakeID As Int64) As clsDBStockTake.clsDtStockTake

        Try

            ' The text joins WHERE and ORDER BY with a space. The checked ORDER BY text is
            ' computed here, before the command is created.
            Dim strSQL As String = _
                "SELECT [fldStockTakeID], [fldStockTakeProductDescription], " & _
                "[fldStockTakeProductPackage], [fldStockTakeProductWeight], " & _
                "[fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                "[fldStockTakeProductBarCode], [fldStockTakeGrade], " & _
                "[fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], " & _
                "[fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], " & _
                "[fldStockTakeDate], [fldStockTakeSerial], " & _
                "[fldStockTakeLocationID], [StockTakeScannedCode] " & _
                "FROM [StockTake] " & _
                "WHERE [fldStockTakeID] = @fldStockTakeID " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                ' The ID parameter is added after the full text is built. The clause from
                ' CheckOrderBy is part of the text and is not a parameter.
                scCommand.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)

                Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDBStockTake.clsDtStockTake
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException( _
                "clsDbStockTake.GetDataTable: Error retrieving data " & _
                "from table ""StockTake"": " & Exp.Message, Exp)

        End Try

    End Function

#End Region

#Region " Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsStockTake "

    ''' <summary>
    ''' Loads every StockTake row into a new clsDsStockTake instead of a bare table, for callers
    ''' that work with the data set type.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection _
        ) As clsDsStockTake

        Try

            Dim strSQL As String = _
                "SELECT [fldStockTakeID], [fldStockTakeProductDescription], " & _
                "[fldStockTakeProductPackage], [fldStockTakeProductWeight], " & _
                "[fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                "[fldStockTakeProductBarCode], [fldStockTakeGrade], " & _
                "[fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], " & _
                "[fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], " & _
                "[fldStockTakeDate], [fldStockTakeSerial], " & _
                "[fldStockTakeLocationID], [StockTakeScannedCode] " & _
                "FROM [StockTake]"

            Using scCommand As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As SqlClient.SqlDataAdapter = _
                        New SqlClient.SqlDataAdapter(scCommand)

                    GetDataSet = New clsDsStockTake
                    ' Fill loads rows into the data set's table named "StockTake" and creates that
                    ' table if the data set has none, so callers read the rows under that name.
                    sdaAdapter.Fill(GetDataSet, "StockTake")
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException( _
                "clsDbStockTake.GetDataSet: Error retrieving data " & _
                "from table ""StockTake"": " & Exp.Message, Exp)

        End Try

    End Function

#End Region

#Region " Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsStockTake "

    ''' <summary>
    ''' Data set form of the sorted full read. It uses the same CheckOrderBy validation and loads
    ''' the rows into the "StockTake" table.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection _
        ) As clsDsStockTake

        Try

            ' The whole statement is built in one expression. An ORDER BY clause that fails
            ' CheckOrderBy stops the call before the adapter is created.
            Dim strSQL As String = _
                "SELECT [fldStockTakeID], [fldStockTakeProductDescription], " & _
                "[fldStockTakeProductPackage], [fldStockTakeProductWeight], " & _
                "[fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                "[fldStockTakeProductBarCode], [fldStockTakeGrade], " & _
                "[fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], " & _
                "[fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], " & _
                "[fldStockTakeDate], [fldStockTakeSerial], " & _
                "[fldStockTakeLocationID], [StockTakeScannedCode] " & _
                "FROM [StockTake] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As SqlClient.SqlDataAdapter = _
                        New SqlClient.SqlDataAdapter(scCommand)

                    GetDataSetSort = New clsDsStockTake
                    ' Rows arrive in the sort order the server returns and are added to the
                    ' "StockTake" table in that order.
                    sdaAdapter.Fill(GetDataSetSort, "StockTake")
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException( _
                "clsDbStockTake.GetDataSet: Error retrieving data " & _
                "from table ""StockTake"": " & Exp.Message, Exp)

        End Try

    End Function

#End Region

#Region " Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsStockTake "

    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsStockTake

        Try

            Dim strWhere As New System.Collections.Generic.List(Of String)
            Dim strSQL As String

            strSQL = _
                "SELECT [fldStockTakeID], [fldStockTakeProductDescription], " & _
                "[fldStockTakeProductPackage], [fldStockTakeProductWeight], " & _
                "[fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                "[fldStockTakeProductBarCode], [fldStockTakeGrade], " & _
                "[fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], " & _
                "[fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], " & _
                "[fldStockTakeDate], [fldStockTakeSerial], " & _
                "[fldStockTakeLocationID], [StockTakeScannedCode] " & _
                "FROM [StockTake]"

            For Each sqlParam As SqlClient.SqlParameter In aspParams

                ' The same leading @ check as the table overloads. The first bad name aborts the
                ' whole call before any query runs.
                If Not sqlParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & sqlParam.ParameterName)

                End If

                ' Example: "@fldStockTakeEAN" becomes "[fldStockTakeEAN] = @fldStockTakeEAN". The
                ' Trim also strips any trailing @ from the column part.
                strWhere.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & sqlParam.ParameterName)
            Next

            If strWhere.Count > 0 Then

                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            End If

            Using scCommand As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                ' The parameters are attached to the command under the same names that the WHERE
                ' text refers to.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As SqlClient.SqlDataAdapter = _
                        New SqlClient.SqlDataAdapter(scCommand)

                    GetDataSet = New clsDsStockTake
                    ' The filtered rows go into the "StockTake" table of the new data set.
                    sdaAdapter.Fill(GetDataSet, "StockTake")
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException( _
                "clsDbStockTake.GetDataSet: Error retrieving data " & _
                "from table ""StockTake"": " & Exp.Message, Exp)

        End Try

    End Function

#End Region

#Region " Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsStockTake "

    ''' <summary>
    ''' Data set form of the filtered and sorted read. It builds equality conditions, adds a WHERE
    ''' only when there are conditions, and then adds the checked ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsStockTake

        Try

            Dim strWhere As New System.Collections.Generic.List(Of String)
            Dim strSQL As String

            strSQL = _
                "SELECT [fldStockTakeID], [fldStockTakeProductDescription], " & _
                "[fldStockTakeProductPackage], [fldStockTakeProductWeight], " & _
                "[fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                "[fldStockTakeProductBarCode], [fldStockTakeGrade], " & _
                "[fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], " & _
                "[fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], " & _
                "[fldStockTakeDate], [fldStockTakeSerial], " & _
                "[fldStockTakeLocationID], [StockTakeScannedCode] " & _
                "FROM [StockTake]"

            For Each sqlParam As SqlClient.SqlParameter In aspParams

                ' The first parameter that lacks @ stops the method, and the rest of the array is
                ' not examined.
                If Not sqlParam.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. " & _
                        "Parameter: " & sqlParam.ParameterName)

                End If

                ' Each parameter adds exactly one AND condition, so two parameters yield "WHERE a
                ' AND b".
                strWhere.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & sqlParam.ParameterName)
            Next

            If strWhere.Count > 0 Then

                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")

            End If

            ' This comes after the optional WHERE so that the statement stays valid both with and
            ' without filters.
            strSQL += " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As SqlClient.SqlDataAdapter = _
                        New SqlClient.SqlDataAdapter(scCommand)

                    GetDataSetSort = New clsDsStockTake
                    ' The sorted rows are loaded into the data set under "StockTake", the same
                    ' table name the other data set methods use.
                    sdaAdapter.Fill(GetDataSetSort, "StockTake")
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception

            Throw New ApplicationException( _
                "clsDbStockTake.GetDataSet: Error retrieving data " & _
                "from table ""StockTake"": " & Exp.Message, Exp)

        End Try

    End Function

#End Region

#Region " Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String "

    ''' <summary>
    ''' Every sorting method passes its caller's text through here before splicing it into ORDER BY,
    ''' because that clause is built into the statement text and not sent as a parameter.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        ' The column-list pattern is the class's rgxOrderBy; empty or blank text skips it.
        If Not String.IsNullOrWhiteSpace(strOrderBy) AndAlso Not rgxOrderBy.IsMatch(strOrderBy) Then

            ' The text of the rejected clause is included in the message. Callers see this message
            ' inside the wrapping exception of the calling method.
            Throw New ApplicationException( _
                "Invalid ORDER BY clause: " & strOrderBy)

        End If

        ' Whatever OrderByTerm returns for the accepted text, blank text included, is spliced
        ' directly after the ORDER BY keyword in the calling method.
        Return OrderByTerm(strOrderBy)

    End Function

#End Region

#End Region

End Class
