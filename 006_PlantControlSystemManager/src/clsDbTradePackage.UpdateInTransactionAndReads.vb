' Holds the data-access methods for the TradePackage table. The two Update overloads run on a
' connection and transaction that the caller supplies and leaves open. Every read opens its own
' connection from Connection.PcsConnectionString, selects the four columns and fills a typed
' table, row or DataSet. Filtered overloads build the WHERE clause from SqlParameter names, so
' each name must be "@" followed by a real column name; the Like variants use LIKE where a
' parameter's value is a String. Sort variants check the order clause against
' SortListOrBlankPattern and then append OrderByTerm's result. All failures except thread aborts
' are rethrown as ApplicationException, with the method name in the message and the original
' exception as the inner one.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbTradePackage

#Region "Constants"
#End Region

#Region "Methods"

    ''' <summary>
    ''' Update a record in table "TradePackage".
    ''' </summary>
    Friend Shared Overloads Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal drRow As clsDrTradePackage)
        Try
            Dim strSQL As String = _
                "UPDATE [TradePackage] SET [fldTradePackageDescription] = @fldTradePackageDescription, " & _
                "[fldTradePackageButtonSet] = @fldTradePackageButtonSet, " & _
                "[fldTradePackageActive] = @fldTradePackageActive " & _
                "WHERE [fldTradePackageCode] = @fldTradePackageCode"
            ' The command joins the caller's transaction, so this change commits or rolls back
            ' with the rest of the caller's work. scConnection must already be open and must be
            ' the connection that owns stTransaction, because this method neither opens nor closes
            ' it.
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' The code read from the row is the key in the WHERE clause. This overload
                ' therefore cannot change a package's code, only the other three columns of the
                ' row that matches it.
                cmCommand.Parameters.Add("@fldTradePackageCode", SqlDbType.VarChar).Value = drRow(FieldNamefldTradePackageCode)
                cmCommand.Parameters.Add("@fldTradePackageDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldTradePackageDescription)
                ' Values are taken from the row's current values through the field-name constants,
                ' so a DBNull in the row is sent as SQL NULL.
                cmCommand.Parameters.Add("@fldTradePackageButtonSet", SqlDbType.SmallInt).Value = drRow(FieldNamefldTradePackageButtonSet)
                cmCommand.Parameters.Add("@fldTradePackageActive", SqlDbType.Bit).Value = drRow(FieldNamefldTradePackageActive)
                ' The affected-row count is ignored. A code that matches no row changes nothing
                ' and raises no error.
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' don't do anything with thread abort exceptions
            Throw
        Catch ex As Exception
            ' Wrapping keeps the original exception as InnerException and prefixes its message. A
            ' caller catching ApplicationException gets SQL errors, constraint violations and
            ' 30-second timeouts through one path.
            Throw New ApplicationException("clsDbTradePackage.Update: Error updating record in table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update a record in table "TradePackage".
    ''' </summary>
    Friend Shared Overloads Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal strfldTradePackageCode As String, _
                             ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim liParams As New List(Of String)
            ' Each parameter's name also serves as its column name, so callers must name
            ' parameters after real columns; the order of the SET list follows the order of the
            ' array.
            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    ' The throw happens before any SQL is sent, and the Catch below wraps it again
                    ' with the Update prefix.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                Else
                    ' TrimStart removes only leading @ characters, so "@fldTradePackageActive"
                    ' gives "[fldTradePackageActive] = @fldTradePackageActive".
                    liParams.Add("[" & pParam.ParameterName.TrimStart(CType("@", Char)) & "] = " & pParam.ParameterName)
                End If
            Next
            Dim strSQL As String = _
                "UPDATE [TradePackage] SET " & String.Join(", ", liParams.ToArray) & " WHERE [fldTradePackageCode] = @fldTradePackageCode"
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' The key parameter is added before the caller's parameters and is typed VarChar,
                ' as in the row-based overload.
                cmCommand.Parameters.Add("@fldTradePackageCode", SqlDbType.VarChar).Value = strfldTradePackageCode
                ' AddRange puts the caller's own SqlParameter objects into this command. ADO.NET
                ' lets a parameter belong to only one collection, so each call needs new parameter
                ' objects rather than ones already added to an earlier command.
                cmCommand.Parameters.AddRange(aspParams)
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' don't do anything with thread abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.Update: Error updating record in table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Return the first row from the "TradePackage" table.
    ''' </summary>
    ''' <returns>Returns Nothing (VB) / null (C#) if no row is found.</returns>
    Friend Shared Function GetDataRow() As clsDrTradePackage
        ' Stays Nothing when the query returns no rows, and that Nothing is what the caller
        ' receives.
        Dim drData As clsDrTradePackage = Nothing
        Try
            ' There is no WHERE or ORDER BY here, so the row returned is whichever one the server
            ' sends first, and no particular package is guaranteed.
            Const strSQL As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
            ' Each read opens its own connection instead of taking one from the caller, so it runs
            ' outside any transaction an Update may be holding open.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open
                Using cmCommand As New SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Using dtData As New clsDtTradePackage
                            ' Fill loads every matching row into memory, even though only the
                            ' first is kept.
                            daAdapter.Fill(dtData)
                            If (dtData.Rows.Count > 0) Then 
                                ' CType relies on the typed table creating clsDrTradePackage rows;
                                ' otherwise it throws InvalidCastException, which the Catch below
                                ' wraps. The reference kept in drData is returned after the
                                ' table's Using block ends.
                                drData = CType(dtData.Rows(0), clsDrTradePackage)
                            End If
                        End Using
                    End Using
                End Using
                ' The enclosing Using block also disposes the connection, so the connection is
                ' released even when Fill throws and this line never runs.
                scConnection.Close
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' don't do anything with thread abort exceptions
            Throw
        Catch ex As Exception
            ' The message names the method and table, and the original exception stays available
            ' as InnerException.
            Throw New ApplicationException("clsDbTradePackage.GetDataRow: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
        ' Reached only when no exception was thrown, so a caller sees either a row, Nothing, or an
        ' ApplicationException.
        Return drData
    End Function

    ''' <summary>
    ''' Return the first row from the "TradePackage" table based on the parameters passed into the function.
    ''' </summary>
    ''' <returns>Returns Nothing (VB) / null (C#) if no row is found.</returns>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrTradePackage
        ' Returns the first row matching every parameter. With no parameters it behaves like the
        ' parameterless overload.
        Dim drData As clsDrTradePackage = Nothing
        Try
            Dim strSQL As String
            Dim liParams As New List(Of String)
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                Else
                    ' Trim strips @ from both ends of the name, unlike Update's TrimStart.
                    ' "@fldTradePackageCode" gives "[fldTradePackageCode] = @fldTradePackageCode".
                    liParams.Add("[" & pParam.ParameterName.Trim(CType("@", Char)) & "] = " & pParam.ParameterName)
                End If
            Next
            ' The conditions are joined with AND, so a row must satisfy all of them. Two
            ' parameters give "WHERE [fldTradePackageActive] = @fldTradePackageActive AND
            ' [fldTradePackageButtonSet] = @fldTradePackageButtonSet", and an empty array adds no
            ' WHERE at all.
            If liParams.Count > 0 Then strSQL &= " WHERE " & Join(liParams.ToArray(), " AND ")
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open
                Using cmCommand As New SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 30
                    ' The parameters are attached after the SQL text is built, and their names
                    ' match the placeholders written into that text, so the server binds each
                    ' value to its own condition.
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Using dtData As New clsDtTradePackage
                            daAdapter.Fill(dtData)
                            If (dtData.Rows.Count > 0) Then 
                                ' Several rows can match a non-key filter; without an ORDER BY,
                                ' which one comes first is not defined.
                                drData = CType(dtData.Rows(0), clsDrTradePackage)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' don't do anything with thread abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.GetDataRow: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
        Return drData
    End Function

    ''' <summary>
    ''' Return the first row from the "TradePackage" table based on the parameters passed into the function.
    ''' </summary>
    ''' <returns>Returns Nothing (VB) / null (C#) if no row is found.</returns>
    ''' <remarks>Same as the GetDataRow() function, except that String values use a LIKE clause, as opposed to the = clause in the GetDataRow function.</remarks>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrTradePackage
        ' Filters like the parameterised GetDataRow, but a parameter's runtime value type decides
        ' whether its condition uses LIKE or =.
        Dim drData As clsDrTradePackage = Nothing
        Try
            Dim strSQL As String
            Dim liParams As New List(Of String)
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                ElseIf TypeOf pParam.Value Is String Then
                    ' A String value such as "Elec%" gives "[fldTradePackageDescription] LIKE
                    ' @fldTradePackageDescription". The caller must supply any % or _ wildcards;
                    ' without them only the exact text matches, although % or _ inside the value
                    ' still act as wildcards.
                    liParams.Add("[" & pParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & pParam.ParameterName)
                Else
                    ' Non-string values, such as a Boolean for fldTradePackageActive or DBNull,
                    ' use =. A DBNull value therefore matches no rows, because = NULL is not true
                    ' under SQL Server's default null handling.
                    liParams.Add("[" & pParam.ParameterName.Trim(CType("@", Char)) & "] = " & pParam.ParameterName)
                End If
            Next
            ' Equality and LIKE conditions can be mixed freely, because each one is joined with
            ' AND in the order the parameters were passed.
            If liParams.Count > 0 Then strSQL &= " WHERE " & Join(liParams.ToArray(), " AND ")
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open
                Using cmCommand As New SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Using dtData As New clsDtTradePackage
                            daAdapter.Fill(dtData)
                            If (dtData.Rows.Count > 0) Then 
                                drData = CType(dtData.Rows(0), clsDrTradePackage)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' don't do anything with thread abort exceptions
            Throw
        Catch ex As Exception
            ' Wrapped the same way as the other reads, with the original exception kept inside.
            Throw New ApplicationException("clsDbTradePackage.GetDataRow: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
        Return drData
    End Function

    ''' <summary>
    ''' Return one row from the "TradePackage" table based on its code.
    ''' </summary>
    ''' <returns>Returns Nothing (VB) / null (C#) if no row is found.</returns>
    Friend Shared Function GetDataRow( _
                                      ByVal strfldTradePackageCode As String _
    ) As clsDrTradePackage
        ' Looks up one package by its code; Nothing means that no row has that code.
        Dim drData As clsDrTradePackage = Nothing
        Try
            Const strSQL As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage] WHERE [fldTradePackageCode] = @fldTradePackageCode"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open
                Using cmCommand As New SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the String and sends NVarChar, whereas
                    ' Update explicitly sends VarChar for the same column.
                    cmCommand.Parameters.AddWithValue("@fldTradePackageCode", strfldTradePackageCode)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Using dtData As New clsDtTradePackage
                            daAdapter.Fill(dtData)
                            If (dtData.Rows.Count > 0) Then 
                                ' If more than one row shared the code, only the first would be
                                ' returned.
                                drData = CType(dtData.Rows(0), clsDrTradePackage)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' don't do anything with thread abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.GetDataRow: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
        Return drData
    End Function

    ''' <summary>
    ''' Return the rows of the "TradePackage" table.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtTradePackage
        ' Returns every row of the table. Assigning to the function name sets the return value, so
        ' if Fill throws, the exception is wrapped and no table is returned.
        Try
            Const strSQL As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open
                Using cmCommand As New SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        ' A new typed table is created for each call, so callers never share
                        ' results between calls.
                        GetDataTable = New clsDtTradePackage
                        daAdapter.Fill(GetDataTable)
                    End Using
                End Using
                scConnection.Close
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' don't do anything with thread abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return the rows of the "TradePackage" table, sorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtTradePackage
        Try
            ' The clause is pasted into the SQL, so it may contain only column names, each with
            ' an optional ASC or DESC. "[fldTradePackageDescription] DESC, fldTradePackageCode"
            ' passes. Any quote, semicolon, parenthesis or dash causes a throw before the
            ' connection opens.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' OrderByTerm's result, not strOrderBy itself, follows ORDER BY. A Nothing clause
            ' skips the pattern check above and is passed to OrderByTerm unchanged.
            Dim strSQL As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage] ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open
                Using cmCommand As New SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        GetDataTableSort = New clsDtTradePackage
                        ' The rows keep the server's sort order as they are added to the typed
                        ' table.
                        daAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                scConnection.Close
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' don't do anything with thread abort exceptions
            Throw
        Catch ex As Exception
            ' Sort failures, including rejected clauses, surface with the GetDataTable prefix in
            ' the message.
            Throw New ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return the rows of the "TradePackage" table that match the parameters passed into the function.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtTradePackage
        ' Same filter building as the parameterised GetDataRow, but every matching row is returned
        ' instead of only the first.
        Try
            Dim strSQL As String
            Dim liParams As New List(Of String)
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                Else
                    liParams.Add("[" & pParam.ParameterName.Trim(CType("@", Char)) & "] = " & pParam.ParameterName)
                End If
            Next
            ' With an empty array the statement has no WHERE and returns the whole table.
            If liParams.Count > 0 Then strSQL &= " WHERE " & Join(liParams.ToArray(), " AND ")
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open
                Using cmCommand As New SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 30
                    ' These parameter objects are added to this command's collection, so each call
                    ' needs new ones, as with Update.
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        GetDataTable = New clsDtTradePackage
                        daAdapter.Fill(GetDataTable)
                    End Using
                End Using
                scConnection.Close
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' don't do anything with thread abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return the rows of the "TradePackage" table that match the parameters passed into the function, sorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtTradePackage
        ' ORDER BY has to follow WHERE, so the filter is built first and the checked sort clause
        ' is appended last.
        Try
            Dim strSQL As String
            Dim liParams As New List(Of String)
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                Else
                    liParams.Add("[" & pParam.ParameterName.Trim(CType("@", Char)) & "] = " & pParam.ParameterName)
                End If
            Next
            If liParams.Count > 0 Then strSQL &= " WHERE " & Join(liParams.ToArray(), " AND ")
            ' The same pattern check as the unfiltered sort overload; it runs after the WHERE text
            ' is built but still before the connection opens.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' A clause such as "[fldTradePackageDescription] DESC" that passes the check ends up
            ' after the WHERE, as OrderByTerm renders it.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open
                Using cmCommand As New SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        GetDataTableSort = New clsDtTradePackage
                        daAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                scConnection.Close
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' don't do anything with thread abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return the rows of the "TradePackage" table that match the parameters passed into the function.
    ''' </summary>
    ''' <remarks>Same as the GetDataTable() function, except that String values use a LIKE clause, as opposed to the = clause in the GetDataTable function.</remarks>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtTradePackage
        ' Returns every row matching all the parameters, using LIKE for String values and = for
        ' any other value.
        Try
            Dim strSQL As String
            Dim liParams As New List(Of String)
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                ElseIf TypeOf pParam.Value Is String Then
                    ' For example, "%Steel%" on fldTradePackageDescription returns every package
                    ' whose description contains that text.
                    liParams.Add("[" & pParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & pParam.ParameterName)
                Else
                    liParams.Add("[" & pParam.ParameterName.Trim(CType("@", Char)) & "] = " & pParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so an equality on fldTradePackageActive narrows a
            ' LIKE on the description.
            If liParams.Count > 0 Then strSQL &= " WHERE " & Join(liParams.ToArray(), " AND ")
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open
                Using cmCommand As New SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 30
                    ' The LIKE or = choice was made from each parameter's Value before this point.
                    ' Changing a parameter's Value to another type after the call starts does not
                    ' rebuild the SQL text.
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        GetDataTableLike = New clsDtTradePackage
                        daAdapter.Fill(GetDataTableLike)
                    End Using
                End Using
                scConnection.Close
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' don't do anything with thread abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return the rows of the "TradePackage" table that match the parameters passed into the function, sorted.
    ''' </summary>
    ''' <remarks>Same as the GetDataTable() function, except that String values use a LIKE clause, as opposed to the = clause in the GetDataTable function.</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtTradePackage
        ' Combines the LIKE filtering of GetDataTableLike with the checked ORDER BY of the sort
        ' overloads.
        Try
            Dim strSQL As String
            Dim liParams As New List(Of String)
            strSQL = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
            For Each pParam As SqlParameter In aspParams
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                ElseIf TypeOf pParam.Value Is String Then
                    liParams.Add("[" & pParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & pParam.ParameterName)
                Else
                    liParams.Add("[" & pParam.ParameterName.Trim(CType("@", Char)) & "] = " & pParam.ParameterName)
                End If
            Next
            ' An empty array leaves out the WHERE, so the call sorts the whole table.
            If liParams.Count > 0 Then strSQL &= " WHERE " & Join(liParams.ToArray(), " AND ")
            ' The clause is rejected before the connection opens; a Nothing clause passes straight
            ' to OrderByTerm.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open
                Using cmCommand As New SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        GetDataTableLikeSort = New clsDtTradePackage
                        daAdapter.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                scConnection.Close
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' don't do anything with thread abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return the rows of the "TradePackage" table with the given code.
    ''' </summary>
    Friend Shared Function GetDataTable( _
                                        ByVal strfldTradePackageCode As String _
    ) As clsDtTradePackage
        ' Returns a table holding the rows with the given code, or an empty table when none match.
        Try
            Const strSQL As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage] WHERE [fldTradePackageCode] = @fldTradePackageCode"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open
                Using cmCommand As New SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 30
                    ' As in the single-row lookup, the code is sent as NVarChar inferred from the
                    ' String value.
                    cmCommand.Parameters.AddWithValue("@fldTradePackageCode", strfldTradePackageCode)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        GetDataTable = New clsDtTradePackage
                        daAdapter.Fill(GetDataTable)
                    End Using
                End Using
                scConnection.Close
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' don't do anything with thread abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return the rows of the "TradePackage" table with the given code, sorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
                                         ByVal strOrderBy As String, _
                                         ByVal strfldTradePackageCode As String _
    ) As clsDtTradePackage
        Try
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' The pattern check is the same as in the other sort overloads. Because this overload
            ' takes two Strings, a second String argument selects it rather than the ParamArray
            ' overload.
            Dim strSQL As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage] WHERE [fldTradePackageCode] = @fldTradePackageCode ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open
                Using cmCommand As New SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 30
                    ' Only the code is bound as a parameter; the sort text is part of the SQL
                    ' itself, which is why it is checked first.
                    cmCommand.Parameters.AddWithValue("@fldTradePackageCode", strfldTradePackageCode)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        GetDataTableSort = New clsDtTradePackage
                        daAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                scConnection.Close
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' don't do anything with thread abort exceptions
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Return a strongly typed DataSet.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsTradePackage
        ' Loads the whole table into a new typed DataSet.
        Try
            Const strSQL As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open
                Using cmCommand As New SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        GetDataSet = New clsDsTradePackage
                        ' The name "TradePackage" tells Fill which table inside the typed DataSet
                        ' receives the rows.
                        daAdapter.Fill(GetDataSet, "TradePackage")
                    End Using
                End Using
                scConnection.Close
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' don't do anything with thread abort exceptions
            Throw
        Catch ex As Exception
            ' Failures carry the GetDataSet prefix, and the original exception is kept as
            ' InnerException.
            Throw New ApplicationException("clsDbTradePackage.GetDataSet: Error retrieving data from table ""TradePackage"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
