Partial Friend NotInheritable Class clsDbDryGoodsTransaction

#Region "Methods - Public - GetRecord"
    ''' -----------------------------------------------------------------------------
    ''' Project	 : clsDB
    ''' Class	 : clsDbDryGoodsTransaction
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Declaration: Function GetRecord() as clsDsDryGoodsTransaction
    ''' </summary>
    ''' <remarks>
    ''' Returns a DataSet object, filled with the appropriate data from DryGoodsTransaction.
    ''' </remarks>
    ''' <returns>clsDsDryGoodsTransaction - Click for more details...</returns>
    ''' <history>
    ''' 	6/29/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDryGoodsTransaction
        ' Read only by the Return, which is reached only after Fill has set it; every failure
        ' throws first.
        Dim clsDs As clsDsDryGoodsTransaction
        Dim aryWhereClause As New List(Of String)

        Try
            Dim strSql As String = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

            For Each sp_I As SqlClient.SqlParameter In aspParams
                If sp_I.ParameterName.StartsWith("@") = False Then
                    ' The '@' is required because the name is also used verbatim as the SQL
                    ' placeholder. Without it the WHERE text would hold a bare identifier instead
                    ' of a parameter.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp_I.ParameterName)
                End If

                ' The parameter name does double duty: with the '@' trimmed it becomes the
                ' bracketed column, and as given it is the placeholder, so it must spell a real
                ' column exactly. For "@fldDryGoodCode" this adds "[fldDryGoodCode] =
                ' @fldDryGoodCode". Trim also drops any trailing '@'. A name that is not a column
                ' fails at the server and comes back as the wrapped ApplicationException.
                aryWhereClause.Add("[" & sp_I.ParameterName.Trim("@"c) & "] = " & sp_I.ParameterName)
            Next

            ' No parameters means no WHERE, so the whole table is read.
            If aryWhereClause.Count > 0 Then
                ' All conditions must hold. Two parameters give "WHERE [fldDryGoodCode] =
                ' @fldDryGoodCode AND [fldOperatorCode] = @fldOperatorCode".
                strSql &= " WHERE " & Join(aryWhereClause.ToArray, " AND ")
            End If

            ' This overload owns its connection, built from Connection.PcsConnectionString. The
            ' Using closes it even when Fill throws.
            Using scnPCSConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Opened before Fill, so Fill leaves it open and the Close and Using below shut
                ' it.
                scnPCSConnection.Open()

                Using cmdSelect As New SqlClient.SqlCommand(strSql, scnPCSConnection)
                    ' The timeout is in seconds; 30 is also SqlCommand's default.
                    cmdSelect.CommandTimeout = 30
                    ' A SqlParameter can belong to only one parameter collection at a time, so
                    ' each call needs its own parameter instances. Passing ones already attached
                    ' to another command raises an ArgumentException, which is wrapped below.
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using adSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                        clsDs = New clsDsDryGoodsTransaction()
                        ' Rows go into the dataset table named "DryGoodsTransaction". Fill uses an
                        ' existing table of that name and adds one only if none exists.
                        adSelect.Fill(clsDs, "DryGoodsTransaction")
                    End Using
                End Using

                scnPCSConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' An abort is rethrown unchanged so it keeps its own type instead of being wrapped.
            ' The runtime re-raises it at the end of the catch block in any case.
            Throw
        Catch ex As Exception
            ' Every other failure, including the '@' check above, comes out as an
            ' ApplicationException naming the method and table, with the original kept as
            ' InnerException.
            Throw New ApplicationException("clsDbDryGoodsTransaction.GetRecord: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try

        ' An empty result still returns the dataset, with no rows in it.
        Return clsDs
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Project	 : clsDB
    ''' Class	 : clsDbDryGoodsTransaction
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Declaration: Function GetRecordLike() as clsDsDryGoodsTransaction
    ''' </summary>
    ''' <remarks>
    ''' Returns a DataSet object, filled with the appropriate data from DryGoodsTransaction.
    ''' </remarks>
    ''' <returns>clsDsDryGoodsTransaction - Click for more details...</returns>
    ''' <history>
    ''' 	6/29/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDryGoodsTransaction
        ' Same as GetRecord, except that String filters use LIKE.
        Dim clsDs As clsDsDryGoodsTransaction
        Dim aryWhereClause As New List(Of String)

        Try
            ' The column list matches GetRecord, so both return the same shape.
            Dim strSql As String = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"


            For Each sp_I As SqlClient.SqlParameter In aspParams
                If sp_I.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp_I.ParameterName)
                End If

                ' Only a String value is compared with LIKE, so the caller writes any % or _
                ' wildcards into the value itself. For example, "FL%" matches every code starting
                ' with FL. Numbers, dates and DBNull go to "=", and under the default ANSI_NULLS
                ' setting a comparison with NULL matches no rows.
                If TypeOf sp_I.Value Is String Then
                    aryWhereClause.Add("[" & sp_I.ParameterName.Trim("@"c) & "] LIKE " & sp_I.ParameterName)
                Else
                    aryWhereClause.Add("[" & sp_I.ParameterName.Trim("@"c) & "] = " & sp_I.ParameterName)
                End If
            Next

            If aryWhereClause.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhereClause.ToArray, " AND ")
            End If

            Using scnPCSConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                scnPCSConnection.Open()

                Using cmdSelect As New SqlClient.SqlCommand(strSql, scnPCSConnection)
                    cmdSelect.CommandTimeout = 30
                    ' The parameters are added only after the WHERE text is built from their
                    ' names, so the names in the text and in the collection agree.
                    cmdSelect.Parameters.AddRange(aspParams)

                    Using adSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                        clsDs = New clsDsDryGoodsTransaction()
                        adSelect.Fill(clsDs, "DryGoodsTransaction")
                    End Using
                End Using

                scnPCSConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.GetRecord: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try

        Return clsDs
    End Function
#End Region

#Region "Methods - Public - GetDataRow"
    ''' -----------------------------------------------------------------------------
    ''' Project	 : clsDB
    ''' Class	 : clsDbDryGoodsTransaction
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Declaration: Function GetDataRow() as clsDbDryGoodsTransaction.clsDrDryGoodsTransaction
    ''' </summary>
    ''' <param name="scConnection">Click for more details...</param>
    ''' <remarks>
    ''' Returns a clsDrDryGoodsTransaction object from the first row in a data table, filled with the appropriate data from DryGoodsTransaction.
    ''' </remarks>
    ''' <returns>clsDrDryGoodsTransaction - Click for more details...</returns>
    ''' <history>
    ''' 	6/29/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDrDryGoodsTransaction
        ' Returns Nothing when no row matches, whereas the GetDataTable overloads return an empty
        ' table.
        Dim clsDr As clsDrDryGoodsTransaction = Nothing

        Try
            Dim strSql As String = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

            ' The caller owns scConnection, and it is neither opened nor closed here. If it is
            ' closed, Fill opens it and closes it again; if it is open, it stays open.
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30

                Using adSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using clsDt As New clsDtDryGoodsTransaction()
                        ' With no WHERE and no ORDER BY the whole table is read and only the first
                        ' row is kept. Which row comes first is up to the server.
                        adSelect.Fill(clsDt)
                        If (clsDt.Rows.Count > 0) Then
                            clsDr = CType(clsDt.Rows(0), clsDrDryGoodsTransaction)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataRow: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try

        Return clsDr
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Project	 : clsDB
    ''' Class	 : clsDbDryGoodsTransaction
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Declaration: Function GetDataRow() as clsDbDryGoodsTransaction.clsDrDryGoodsTransaction
    ''' </summary>
    ''' <param name="scConnection">Click for more details...</param>
    ''' <remarks>
    ''' Returns a clsDrDryGoodsTransaction object from the first row in a data table, filled with the appropriate data from DryGoodsTransaction.
    ''' </remarks>
    ''' <returns>clsDrDryGoodsTransaction - Click for more details...</returns>
    ''' <history>
    ''' 	6/29/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrDryGoodsTransaction
        ' Exact-match filter on the caller's connection. It returns the first matching row, or
        ' Nothing when none match.
        Dim clsDr As clsDrDryGoodsTransaction = Nothing
        Dim aryWhereClause As New List(Of String)

        Try
            Dim strSql As String = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

            For Each sp_I As SqlClient.SqlParameter In aspParams
                If sp_I.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp_I.ParameterName)
                End If

                aryWhereClause.Add("[" & sp_I.ParameterName.Trim("@"c) & "] = " & sp_I.ParameterName)
            Next

            If aryWhereClause.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhereClause.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using adSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using clsDt As New clsDtDryGoodsTransaction()
                        adSelect.Fill(clsDt)
                        ' Several matches still yield just one row, taken in whatever order the
                        ' server returns them.
                        If (clsDt.Rows.Count > 0) Then
                            clsDr = CType(clsDt.Rows(0), clsDrDryGoodsTransaction)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataRow: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try

        Return clsDr
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Project	 : clsDB
    ''' Class	 : clsDbDryGoodsTransaction
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Declaration: Function GetDataRowLike() as clsDbDryGoodsTransaction.clsDrDryGoodsTransaction
    ''' </summary>
    ''' <param name="scConnection">Click for more details...</param>
    ''' <remarks>
    ''' Returns a clsDrDryGoodsTransaction object from the first row in a data table, filled with the appropriate data from DryGoodsTransaction.
    ''' </remarks>
    ''' <returns>clsDrDryGoodsTransaction - Click for more details...</returns>
    ''' <history>
    ''' 	6/29/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrDryGoodsTransaction
        ' String values compare with LIKE here, so one pattern can match many rows; only the first
        ' is returned.
        Dim clsDr As clsDrDryGoodsTransaction = Nothing
        Dim aryWhereClause As New List(Of String)

        Try
            Dim strSql As String = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

            For Each sp_I As SqlClient.SqlParameter In aspParams
                If sp_I.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp_I.ParameterName)
                End If

                If TypeOf sp_I.Value Is String Then
                    aryWhereClause.Add("[" & sp_I.ParameterName.Trim("@"c) & "] LIKE " & sp_I.ParameterName)
                Else
                    aryWhereClause.Add("[" & sp_I.ParameterName.Trim("@"c) & "] = " & sp_I.ParameterName)
                End If
            Next

            If aryWhereClause.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhereClause.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using adSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using clsDt As New clsDtDryGoodsTransaction()
                        adSelect.Fill(clsDt)
                        ' Nothing is returned when the pattern matches no row.
                        If (clsDt.Rows.Count > 0) Then
                            clsDr = CType(clsDt.Rows(0), clsDrDryGoodsTransaction)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataRow: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try

        Return clsDr
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Project	 : clsDB
    ''' Class	 : clsDbDryGoodsTransaction
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Declaration: Function GetDataRow() as clsDbDryGoodsTransaction.clsDrDryGoodsTransaction
    ''' </summary>
    ''' <param name="scConnection">Click for more details...</param>
    ''' <param name="lngfldDryGoodTransactionID">Click for more details...</param>
    ''' <remarks>
    ''' Returns a clsDrDryGoodsTransaction object from the first row in a data table, filled with the appropriate data from DryGoodsTransaction.
    ''' </remarks>
    ''' <returns>clsDrDryGoodsTransaction - Click for more details...</returns>
    ''' <history>
    ''' 	6/29/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldDryGoodTransactionID As Int64) As clsDrDryGoodsTransaction
        ' Looks up one transaction by its id and returns Nothing when that id is absent.
        Dim clsDr As clsDrDryGoodsTransaction = Nothing

        Try
            Dim strSql As String = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                ' AddWithValue infers bigint from the Int64 argument. The name must equal the
                ' @fldDryGoodTransactionID placeholder in the SQL text.
                cmdSelect.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)

                Using adSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using clsDt As New clsDtDryGoodsTransaction()
                        adSelect.Fill(clsDt)
                        If (clsDt.Rows.Count > 0) Then
                            clsDr = CType(clsDt.Rows(0), clsDrDryGoodsTransaction)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataRow: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try

        Return clsDr
    End Function
#End Region

#Region "Methods - Public - GetDataTable"
    ''' -----------------------------------------------------------------------------
    ''' Project	 : clsDB
    ''' Class	 : clsDbDryGoodsTransaction
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Declaration: Function GetDataTable() As clsDtDryGoodsTransaction
    ''' </summary>
    ''' <param name="scConnection">The connection that will be used to retrieve the data.</param>
    ''' <remarks>
    ''' Returns a populated clsDtDryGoodsTransaction.
    ''' </remarks>
    ''' <returns>clsDtDryGoodsTransaction - Click for more details...</returns>
    ''' <history> 
    ''' 	6/29/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDtDryGoodsTransaction
        ' Reads the whole table, unfiltered and unsorted, on the caller's connection.
        Dim clsDt As clsDtDryGoodsTransaction

        Try
            Dim strSql As String = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30

                Using adSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' A new table is built on each call. An empty result returns it with no rows,
                    ' never Nothing.
                    clsDt = New clsDtDryGoodsTransaction()
                    adSelect.Fill(clsDt)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try

        Return clsDt
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Project	 : clsDB
    ''' Class	 : clsDbDryGoodsTransaction
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Declaration: Function GetDataTableSort() As clsDtDryGoodsTransaction
    ''' </summary>
    ''' <param name="strOrderBy">The order in which the rows will be sorted.</param>
    ''' <param name="scConnection">The connection that will be used to retrieve the data.</param>
    ''' <remarks>
    ''' Returns a sorted and populated clsDtDryGoodsTransaction.
    ''' </remarks>
    ''' <returns>clsDtDryGoodsTransaction - Click for more details...</returns>
    ''' <history>
    ''' 	6/29/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtDryGoodsTransaction
        ' Same as GetDataTable with no filter, with the rows sorted by the server.
        Dim clsDt As clsDtDryGoodsTransaction

        Try
            ' Only column names, brackets, commas and sort keywords are allowed in the sort order
            If strOrderBy Is Nothing OrElse Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
                ' strOrderBy goes into the SQL text as is, because column names cannot be passed
                ' as bound parameters; this pattern is what limits it. Nothing or an empty string
                ' fails it. "[fldDryGoodTransactionDateTime] DESC, fldDryGoodCode" passes.
                ' Parentheses, quotes, semicolons and '-' do not.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' ORDER BY follows FROM directly because this overload has no WHERE.
            Dim strSql As String = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction] ORDER BY " & strOrderBy

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30

                Using adSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    clsDt = New clsDtDryGoodsTransaction()
                    adSelect.Fill(clsDt)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try

        Return clsDt
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Project	 : clsDB
    ''' Class	 : clsDbDryGoodsTransaction
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Declaration: Function GetDataTable() As clsDtDryGoodsTransaction
    ''' </summary>
    ''' <param name="scConnection">The connection that will be used to retrieve the data.</param>
    ''' <param name="aspParams">Array of SqlParameter to provide where clause</param>
    ''' <remarks>
    ''' Returns a populated clsDtDryGoodsTransaction.
    ''' </remarks>
    ''' <returns>clsDtDryGoodsTransaction - Click for more details...</returns>
    ''' <history> 
    ''' 	6/29/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtDryGoodsTransaction
        ' Exact-match filter returning every matching row. The result is an empty table, not
        ' Nothing, when nothing matches.
        Dim clsDt As clsDtDryGoodsTransaction
        Dim aryWhereClause As New List(Of String)

        Try
            Dim strSql As String = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

            ' Build the where clause and the parameters for the command
            For Each sp_I As SqlClient.SqlParameter In aspParams
                If sp_I.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp_I.ParameterName)
                End If

                ' For example, "@fldDryGoodTransactionInOut" adds "[fldDryGoodTransactionInOut] =
                ' @fldDryGoodTransactionInOut".
                aryWhereClause.Add("[" & sp_I.ParameterName.Trim("@"c) & "] = " & sp_I.ParameterName)
            Next

            If aryWhereClause.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhereClause.ToArray, " AND ")
            End If


            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using adSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    clsDt = New clsDtDryGoodsTransaction()
                    adSelect.Fill(clsDt)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try

        Return clsDt
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Project	 : clsDB
    ''' Class	 : clsDbDryGoodsTransaction
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Declaration: Function GetDataTableSort() As clsDtDryGoodsTransaction
    ''' </summary>
    ''' <param name="strOrderBy">The order in which the rows will be sorted.</param>
    ''' <param name="scConnection">The connection that will be used to retrieve the data.</param>
    ''' <param name="aspParams">Array of SqlParameter to provide where clause</param>
    ''' <remarks>
    ''' Returns a sorted and populated clsDtDryGoodsTransaction.
    ''' </remarks>
    ''' <returns>clsDtDryGoodsTransaction - Click for more details...</returns>
    ''' <history> 
    ''' 	6/29/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtDryGoodsTransaction
        ' Exact-match filter plus a sort. The result is an empty table when nothing matches.
        Dim clsDt As clsDtDryGoodsTransaction
        Dim aryWhereClause As New List(Of String)

        Try
            Dim strSql As String = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

            ' Build the where clause and the parameters for the command
            For Each sp_I As SqlClient.SqlParameter In aspParams
                If sp_I.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp_I.ParameterName)
                End If

                aryWhereClause.Add("[" & sp_I.ParameterName.Trim("@"c) & "] = " & sp_I.ParameterName)
            Next

            If aryWhereClause.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhereClause.ToArray, " AND ")
            End If

            ' Only column names, brackets, commas and sort keywords are allowed in the sort order
            If strOrderBy Is Nothing OrElse Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
                ' The sort check runs after the WHERE is built but before any command exists, so a
                ' rejected sort order never reaches the server. The catch below wraps the throw.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' ORDER BY must follow the WHERE built above, so it is appended last.
            strSql &= " ORDER BY " & strOrderBy

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                ' Only the filter values are bound. The sort text is already part of strSql.
                cmdSelect.Parameters.AddRange(aspParams)

                Using adSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    clsDt = New clsDtDryGoodsTransaction()
                    adSelect.Fill(clsDt)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try

        Return clsDt
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Project	 : clsDB
    ''' Class	 : clsDbDryGoodsTransaction
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Declaration: Function GetDataTableLike() As clsDtDryGoodsTransaction
    ''' </summary>
    ''' <param name="scConnection">The connection that will be used to retrieve the data.</param>
    ''' <param name="aspParams">Array of SqlParameter to provide where clause</param>
    ''' <remarks>
    ''' Returns a populated clsDtDryGoodsTransaction.
    ''' </remarks>
    ''' <returns>clsDtDryGoodsTransaction - Click for more details...</returns>
    ''' <history> 
    ''' 	6/29/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtDryGoodsTransaction
        ' Table version of the LIKE filter. String values match as patterns, and other values
        ' match exactly.
        Dim clsDt As clsDtDryGoodsTransaction
        Dim aryWhereClause As New List(Of String)

        Try
            Dim strSql As String = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

            ' Build the where clause and the parameters for the command
            For Each sp_I As SqlClient.SqlParameter In aspParams
                If sp_I.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp_I.ParameterName)
                End If

                If TypeOf sp_I.Value Is String Then
                    ' A String value without % or _ still goes through LIKE, so '_' in a code
                    ' stands for any single character.
                    aryWhereClause.Add("[" & sp_I.ParameterName.Trim("@"c) & "] LIKE " & sp_I.ParameterName)
                Else
                    aryWhereClause.Add("[" & sp_I.ParameterName.Trim("@"c) & "] = " & sp_I.ParameterName)
                End If
            Next

            If aryWhereClause.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhereClause.ToArray, " AND ")
            End If


            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using adSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    clsDt = New clsDtDryGoodsTransaction()
                    adSelect.Fill(clsDt)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try

        Return clsDt
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Project	 : clsDB
    ''' Class	 : clsDbDryGoodsTransaction
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Declaration: Function GetDataTableLikeSort() As clsDtDryGoodsTransaction
    ''' </summary>
    ''' <param name="strOrderBy">The order in which the rows will be sorted.</param>
    ''' <param name="scConnection">The connection that will be used to retrieve the data.</param>
    ''' <param name="aspParams">Array of SqlParameter to provide where clause</param>
    ''' <remarks>
    ''' Returns a sorted and populated clsDtDryGoodsTransaction.
    ''' </remarks>
    ''' <returns>clsDtDryGoodsTransaction - Click for more details...</returns>
    ''' <history>
    ''' 	6/29/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtDryGoodsTransaction
        ' LIKE filter plus a validated sort. It returns an empty table when nothing matches.
        Dim clsDt As clsDtDryGoodsTransaction
        Dim aryWhereClause As New List(Of String)

        Try
            Dim strSql As String = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

            ' Build the where clause and the parameters for the command
            For Each sp_I As SqlClient.SqlParameter In aspParams
                If sp_I.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp_I.ParameterName)
                End If

                ' The choice between LIKE and "=" is made per parameter, so one call can mix
                ' pattern and exact filters.
                If TypeOf sp_I.Value Is String Then
                    aryWhereClause.Add("[" & sp_I.ParameterName.Trim("@"c) & "] LIKE " & sp_I.ParameterName)
                Else
                    aryWhereClause.Add("[" & sp_I.ParameterName.Trim("@"c) & "] = " & sp_I.ParameterName)
                End If
            Next

            If aryWhereClause.Count > 0 Then
                strSql &= " WHERE " & Join(aryWhereClause.ToArray, " AND ")
            End If

            ' Only column names, brackets, commas and sort keywords are allowed in the sort order
            If strOrderBy Is Nothing OrElse Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
                ' Nothing, an empty string, or anything other than column names, each with an
                ' optional ASC or DESC, is refused here.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Appended after the WHERE so the clauses stay in the order SQL requires.
            strSql &= " ORDER BY " & strOrderBy

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using adSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    clsDt = New clsDtDryGoodsTransaction()
                    adSelect.Fill(clsDt)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try

        Return clsDt
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Project	 : clsDB
    ''' Class	 : clsDbDryGoodsTransaction
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Declaration: Function GetDataTable() As clsDtDryGoodsTransaction
    ''' </summary>
    ''' <param name="scConnection">The connection that will be used to retrieve the data.</param>
    ''' <param name="lngfldDryGoodTransactionID">Click for more details...</param>
    ''' <remarks>
    ''' Returns a populated clsDtDryGoodsTransaction.
    ''' </remarks>
    ''' <returns>clsDtDryGoodsTransaction - Click for more details...</returns>
    ''' <history> 
    ''' 	6/29/2005	Created
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldDryGoodTransactionID As Int64) As clsDtDryGoodsTransaction
        ' Table holding the rows with this id. It is empty, not Nothing, when the id is absent.
        Dim clsDt As clsDtDryGoodsTransaction

        Try
            Dim strSql As String = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The Int64 argument is bound as bigint, so no conversion of the id happens in the
                ' SQL text.
                cmdSelect.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)
                Using adSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    clsDt = New clsDtDryGoodsTransaction()
                    adSelect.Fill(clsDt)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try

        Return clsDt
    End Function
#End Region

End Class
