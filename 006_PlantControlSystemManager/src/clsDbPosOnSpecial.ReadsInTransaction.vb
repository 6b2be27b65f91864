' Reads rows of the PosOnSpecial table through a SqlConnection and SqlTransaction supplied by the
' caller. Results come back as one typed row, a typed clsDtPosOnSpecial table or a typed
' clsDsPosOnSpecial dataset. Each method builds the same seven-column SELECT and may add a WHERE
' clause, either by ID or from the caller's SqlParameters compared with = or LIKE. It may also add
' an ORDER BY built from the shared OrderByTerm helper, then lets a SqlDataAdapter fill a new
' typed container. The methods share no state, and each call creates and disposes its own command
' and adapter. Any failure other than a thread abort is rethrown as an ApplicationException whose
' message names the method family and the table and whose InnerException holds the cause.
Option Strict On
Option Explicit On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosOnSpecial

    ''' =========================================================================
    ''' GetDataRow: Returns a clsDrPosOnSpecial object for a record in the 
    '''             PosOnSpecial table identified by the specified 
    '''             primary key.
    ''' =========================================================================
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction, _
                                                ByVal intID As Integer) _
                                        As clsDbPosOnSpecial.clsDrPosOnSpecial
        ' Starts as Nothing and is set only when the query returns a row, so an unknown ID gives
        ' Nothing rather than an exception. Callers must test for Nothing before using the result.
        Dim drRow As clsDrPosOnSpecial = Nothing

        ' The connection and transaction are used as given. If scConnection has a pending local
        ' transaction, SqlClient runs the command only if it carries that same transaction, so
        ' stTransaction must be the transaction open on scConnection, or Nothing when there is
        ' none.
        Try
            ' The columns are fixed in this order, and Fill maps them by name onto the typed
            ' table. A column added to PosOnSpecial is not read until it is added here and to
            ' every other SELECT in this class part.
            Dim strSelectStatement As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" & _
                                               " FROM [PosOnSpecial]" & _
                                               " WHERE [ID] = @ID"
            ' Giving the transaction to the constructor enlists the command in it, so the read
            ' also sees rows written earlier in the same uncommitted transaction.
            Using cmSelect As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                ' The timeout is in seconds. A query that runs longer raises a SqlException, which
                ' the general Catch below wraps.
                cmSelect.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.Int from the Integer argument, so the ID is sent
                ' as a typed parameter and never spliced into the statement text.
                cmSelect.Parameters.AddWithValue("@ID", intID)
                ' Fill opens scConnection if it is closed and closes it again afterwards, and
                ' leaves an open connection open. When a transaction is passed, the connection is
                ' necessarily already open.
                Using adData As New SqlDataAdapter(cmSelect)
                    Using dtData As New clsDtPosOnSpecial
                        adData.Fill(dtData)
                        ' Only Rows(0) is examined because a lookup on a unique ID returns at most
                        ' one row. DirectCast succeeds because the typed table creates its rows as
                        ' clsDrPosOnSpecial; a failed cast would surface through the wrapping
                        ' Catch below.
                        If dtData.Rows.Count > 0 Then drRow = DirectCast(dtData.Rows(0), clsDrPosOnSpecial)
                    End Using
                End Using
            End Using
        Catch expThreadAbort As System.Threading.ThreadAbortException
            ' ThreadAbortException derives from Exception, so without this clause the general
            ' Catch would wrap it in an ApplicationException. A bare Throw keeps its original type
            ' and stack trace.
            Throw
        Catch expError As System.Exception
            ' Any other failure (opening the connection, a timeout, a SQL error or a cast) is
            ' rethrown with the method and table name prefixed to the cause's Message, and the
            ' cause is kept as InnerException.
            Throw New System.ApplicationException("clsDbPosOnSpecial.GetDataRow: Error retrieving data from table " & Chr(34) & "PosOnSpecial" & Chr(34) & ": " & expError.Message, expError)
        End Try

        ' Reached only when nothing was thrown, so drRow is either the matched row or Nothing.
        Return drRow
    End Function

    ''' =========================================================================
    ''' GetDataTable: Returns a clsDtPosOnSpecial object filled with data retrieved 
    '''               from the PosOnSpecial table.
    ''' =========================================================================
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction) _
                                        As clsDbPosOnSpecial.clsDtPosOnSpecial

        ' Assigned inside the Try. Every Catch below rethrows, so the final Return runs only after
        ' dtData has been created and filled.
        Dim dtData As clsDtPosOnSpecial
        Try
            ' No condition is placed on IsDeleted or Enabled, so every row comes back and any
            ' filtering on those columns is left to the caller.
            Dim strSelectStatement As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" & _
                                               " FROM [PosOnSpecial]"
            Using cmSelect As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                Using adData As New SqlDataAdapter(cmSelect)
                    ' A new table is created for each call, so rows from earlier calls are never
                    ' merged into this result.
                    dtData = New clsDtPosOnSpecial
                    ' The row count that Fill returns is ignored. An empty PosOnSpecial table
                    ' yields an empty clsDtPosOnSpecial, not Nothing.
                    adData.Fill(dtData)
                End Using
            End Using
        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch expError As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.GetDataTable: Error retrieving data from table " & Chr(34) & "PosOnSpecial" & Chr(34) & ": " & expError.Message, expError)
        End Try

        ' The filled table passes to the caller, while the command and adapter that filled it have
        ' already been disposed by their Using blocks.
        Return dtData
    End Function

    ''' =========================================================================
    ''' GetDataTableSort: Returns a clsDtPosOnSpecial object sorted by strOrderBy filled 
    '''                   with data retrieved from the PosOnSpecial table.
    ''' =========================================================================
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction) _
                                            As clsDbPosOnSpecial.clsDtPosOnSpecial

        ' Identical to the full-table read except that an ORDER BY is appended to the statement.
        Dim dtData As clsDtPosOnSpecial
        Try
            ' The result of OrderByTerm(strOrderBy) is concatenated into the SQL text rather than
            ' bound as a parameter, because T-SQL does not take an ORDER BY column from a
            ' variable. Whatever it returns must be a valid ORDER BY expression over PosOnSpecial,
            ' or the server rejects the statement and the error is wrapped below. An exception
            ' thrown by OrderByTerm itself also falls inside this Try.
            Dim strSelectStatement As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" & _
                                               " FROM [PosOnSpecial]" & _
                                               " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmSelect As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                Using adData As New SqlDataAdapter(cmSelect)
                    dtData = New clsDtPosOnSpecial
                    ' Fill appends rows in the order the server returns them, so the sequence of
                    ' dtData.Rows reflects the requested sort. The table's DefaultView is not
                    ' given a Sort by this call.
                    adData.Fill(dtData)
                End Using
            End Using
        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch expError As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.GetDataTable: Error retrieving data from table " & Chr(34) & "PosOnSpecial" & Chr(34) & ": " & expError.Message, expError)
        End Try

        Return dtData
    End Function

    ''' =========================================================================
    ''' GetDataTable: Returns a clsDtPosOnSpecial object filled with records in the
    '''               PosOnSpecial table that match the filter parameters in
    '''               aspParams.
    ''' =========================================================================
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlParameter) _
                                        As clsDbPosOnSpecial.clsDtPosOnSpecial

        ' Builds the WHERE clause from the parameters themselves. Each parameter's name, without
        ' its '@', is used as the column name, so callers filter by passing for example New
        ' SqlParameter("@ProductCode", code).
        Dim dtData As clsDtPosOnSpecial
        Try
            ' Holds one "[Column] = @Column" condition per parameter, in the order the parameters
            ' were passed.
            Dim aliConditions As New List(Of String)
            Dim strSelectStatement As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" & _
                                               " FROM [PosOnSpecial]"
            ' With no parameters the loop does nothing and no WHERE is added, so the whole table
            ' is returned, just as the parameterless overload does.
            For Each spParam As SqlParameter In aspParams
                ' The check runs inside the Try, so this exception is caught by the general Catch
                ' and rethrown wrapped. The "missing leading '@'" text then appears in both the
                ' outer message and the InnerException. A name such as "ProductCode" fails here
                ' before any database work is done.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends, so "@Enabled" becomes "[Enabled] = @Enabled".
                ' The stripped name must match a PosOnSpecial column exactly, or the server
                ' reports an invalid column and the call fails through the Catch below.
                aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Example: parameters @ProductCode and @Enabled give " WHERE [ProductCode] =
            ' @ProductCode AND [Enabled] = @Enabled". Conditions are always joined with AND, so
            ' this method cannot express OR.
            If aliConditions.Count > 0 Then strSelectStatement &= " WHERE " & Join(aliConditions.ToArray, " AND ")

            Using cmSelect As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                ' The caller's SqlParameter objects themselves join this command's collection and
                ' bind by name to the placeholders written above. A SqlParameter can belong to
                ' only one SqlParameterCollection, so each call needs parameter objects that are
                ' not already held by another command.
                cmSelect.Parameters.AddRange(aspParams)
                Using adData As New SqlDataAdapter(cmSelect)
                    dtData = New clsDtPosOnSpecial
                    adData.Fill(dtData)
                End Using
            End Using
        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch expError As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.GetDataTable: Error retrieving data from table " & Chr(34) & "PosOnSpecial" & Chr(34) & ": " & expError.Message, expError)
        End Try

        Return dtData
    End Function

    ''' =========================================================================
    ''' GetDataTableSort: Returns a clsDtPosOnSpecial object sorted by strOrderBy 
    '''                   filled with records in the PosOnSpecial table that 
    '''                   match the filter parameters in aspParams.
    ''' =========================================================================
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlParameter) _
                                            As clsDbPosOnSpecial.clsDtPosOnSpecial

        ' Builds the WHERE clause exactly as the filtered GetDataTable does, then appends an ORDER
        ' BY after it.
        Dim dtData As clsDtPosOnSpecial
        Try
            Dim aliConditions As New List(Of String)
            Dim strSelectStatement As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" & _
                                               " FROM [PosOnSpecial]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aliConditions.Count > 0 Then strSelectStatement &= " WHERE " & Join(aliConditions.ToArray, " AND ")
            ' Must stay after the WHERE is appended, because SQL requires ORDER BY to follow
            ' WHERE. With one parameter @Enabled the text becomes "... FROM [PosOnSpecial] WHERE
            ' [Enabled] = @Enabled ORDER BY ", followed by OrderByTerm's result.
            strSelectStatement &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmSelect As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                ' Parameters are attached only once the statement text is final. Each placeholder
                ' in the text is satisfied by the parameter of the same name in this collection.
                cmSelect.Parameters.AddRange(aspParams)
                Using adData As New SqlDataAdapter(cmSelect)
                    dtData = New clsDtPosOnSpecial
                    adData.Fill(dtData)
                End Using
            End Using
        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch expError As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.GetDataTable: Error retrieving data from table " & Chr(34) & "PosOnSpecial" & Chr(34) & ": " & expError.Message, expError)
        End Try

        Return dtData
    End Function

    ''' =========================================================================
    ''' GetDataTableLike: Returns a clsDtPosOnSpecial object filled with records in the
    '''               PosOnSpecial table that match the filter parameters in
    '''               aspParams.
    ''' =========================================================================
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlParameter) _
                                            As clsDbPosOnSpecial.clsDtPosOnSpecial

        ' Works like the filtered GetDataTable, except that a parameter whose Value is a String is
        ' compared with LIKE instead of =. String filters can therefore use SQL wildcards.
        Dim dtData As clsDtPosOnSpecial
        Try
            Dim aliConditions As New List(Of String)
            Dim strSelectStatement As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" & _
                                               " FROM [PosOnSpecial]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The branch depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A parameter declared as NVarChar whose Value is a Char or DBNull
                ' takes the = branch.
                If TypeOf spParam.Value Is String Then
                    ' Example: @ProductCode set to "AB%" gives "[ProductCode] LIKE @ProductCode"
                    ' and matches every code beginning with "AB". A value without '%', '_' or '['
                    ' is matched as literal text.
                    aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Integers, Booleans, dates, decimals and DBNull all use =. A DBNull value
                    ' therefore produces "= @Name", which matches no rows under SQL Server's
                    ' default ANSI_NULLS behaviour.
                    aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Mixed conditions are joined the same way. @ProductCode set to "AB%" plus @Enabled
            ' set to True give " WHERE [ProductCode] LIKE @ProductCode AND [Enabled] = @Enabled".
            If aliConditions.Count > 0 Then strSelectStatement &= " WHERE " & Join(aliConditions.ToArray, " AND ")

            Using cmSelect As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using adData As New SqlDataAdapter(cmSelect)
                    dtData = New clsDtPosOnSpecial
                    adData.Fill(dtData)
                End Using
            End Using
        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch expError As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.GetDataTable: Error retrieving data from table " & Chr(34) & "PosOnSpecial" & Chr(34) & ": " & expError.Message, expError)
        End Try

        Return dtData
    End Function

    ''' =========================================================================
    ''' GetDataTableLikeSort: Returns a clsDtPosOnSpecial object sorted by strOrderBy 
    '''                   filled with records in the PosOnSpecial table that 
    '''                   match the filter parameters in aspParams.
    ''' =========================================================================
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                    ByVal scConnection As SqlConnection, _
                                                    ByVal stTransaction As SqlTransaction, _
                                                    ByVal ParamArray aspParams() As SqlParameter) _
                                                As clsDbPosOnSpecial.clsDtPosOnSpecial

        ' Combines the LIKE-capable filter of GetDataTableLike with the ORDER BY of
        ' GetDataTableSort. The conditions are built first and the sort term is appended last.
        Dim dtData As clsDtPosOnSpecial
        Try
            Dim aliConditions As New List(Of String)
            Dim strSelectStatement As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" & _
                                               " FROM [PosOnSpecial]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aliConditions.Count > 0 Then strSelectStatement &= " WHERE " & Join(aliConditions.ToArray, " AND ")
            ' OrderByTerm is called only after the parameter loop, so a bad parameter name fails
            ' before the sort term is computed.
            strSelectStatement &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmSelect As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using adData As New SqlDataAdapter(cmSelect)
                    dtData = New clsDtPosOnSpecial
                    adData.Fill(dtData)
                End Using
            End Using
        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch expError As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.GetDataTable: Error retrieving data from table " & Chr(34) & "PosOnSpecial" & Chr(34) & ": " & expError.Message, expError)
        End Try

        Return dtData
    End Function

    ''' =========================================================================
    ''' GetDataTable: Returns a clsDtPosOnSpecial object filled with the record in the
    '''               PosOnSpecial table identified by the specified primary key.
    ''' =========================================================================
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal intID As Integer) _
                                        As clsDbPosOnSpecial.clsDtPosOnSpecial

        ' Returns the record with the given ID as a one-row table rather than a single row. An
        ' unknown ID gives an empty table, where GetDataRow gives Nothing.
        Dim dtData As clsDtPosOnSpecial
        Try
            Dim strSelectStatement As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" & _
                                               " FROM [PosOnSpecial]" & _
                                               " WHERE [ID] = @ID"
            Using cmSelect As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                ' The ID is not range-checked, so zero or negative values are sent unchanged and
                ' return a row only if one carries that ID.
                cmSelect.Parameters.AddWithValue("@ID", intID)
                Using adData As New SqlDataAdapter(cmSelect)
                    dtData = New clsDtPosOnSpecial
                    adData.Fill(dtData)
                End Using
            End Using
        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch expError As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.GetDataTable: Error retrieving data from table " & Chr(34) & "PosOnSpecial" & Chr(34) & ": " & expError.Message, expError)
        End Try

        Return dtData
    End Function

    ''' =========================================================================
    ''' GetDataTableSort: Returns a clsDtPosOnSpecial object sorted by strOrderBy 
    '''                   filled with the record in the PosOnSpecial table 
    '''                   identified by the specified primary key.
    ''' =========================================================================
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction, _
                                                ByVal intID As Integer) _
                                            As clsDbPosOnSpecial.clsDtPosOnSpecial

        ' The same ID lookup with an ORDER BY added. With a unique ID there is at most one row to
        ' order, but the statement still fails if OrderByTerm's result is not valid SQL.
        Dim dtData As clsDtPosOnSpecial
        Try
            Dim strSelectStatement As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" & _
                                               " FROM [PosOnSpecial]" & _
                                               " WHERE [ID] = @ID" & _
                                               " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmSelect As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddWithValue("@ID", intID)
                Using adData As New SqlDataAdapter(cmSelect)
                    dtData = New clsDtPosOnSpecial
                    adData.Fill(dtData)
                End Using
            End Using
        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch expError As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.GetDataTable: Error retrieving data from table " & Chr(34) & "PosOnSpecial" & Chr(34) & ": " & expError.Message, expError)
        End Try

        Return dtData
    End Function

    ''' =========================================================================
    ''' GetDataSet: Returns a clsDsPosOnSpecial object filled with data retrieved 
    '''             from the PosOnSpecial table.
    ''' =========================================================================
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction) _
                                      As clsDsPosOnSpecial

        ' Dataset form of the full-table read: the rows go into the dataset's "PosOnSpecial" table
        ' rather than a standalone typed table.
        Dim dsData As clsDsPosOnSpecial
        Try
            Dim strSelectStatement As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" & _
                                               " FROM [PosOnSpecial]"
            Using cmSelect As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                Using adData As New SqlDataAdapter(cmSelect)
                    dsData = New clsDsPosOnSpecial
                    ' The table name tells Fill which DataTable in the dataset receives the rows.
                    ' If clsDsPosOnSpecial already holds a table with that name the rows are added
                    ' to it; otherwise Fill creates one. Callers can read the result through
                    ' dsData.Tables("PosOnSpecial").
                    adData.Fill(dsData, "PosOnSpecial")
                End Using
            End Using
        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch expError As System.Exception
            ' Dataset methods prefix their errors with "clsDbPosOnSpecial.GetDataSet" and the
            ' table methods with GetDataTable, so the message shows which kind of read failed.
            Throw New System.ApplicationException("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table " & Chr(34) & "PosOnSpecial" & Chr(34) & ": " & expError.Message, expError)
        End Try

        Return dsData
    End Function


    ''' =========================================================================
    ''' GetDataSetSort: Returns a clsDsPosOnSpecial object sorted by strOrderBy filled 
    '''                 with data retrieved from the PosOnSpecial table.
    ''' =========================================================================
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction) _
                                          As clsDsPosOnSpecial

        ' Builds the statement as GetDataTableSort does and places the result in the dataset's
        ' "PosOnSpecial" table.
        Dim dsData As clsDsPosOnSpecial
        Try
            Dim strSelectStatement As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" & _
                                               " FROM [PosOnSpecial]" & _
                                               " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmSelect As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                Using adData As New SqlDataAdapter(cmSelect)
                    dsData = New clsDsPosOnSpecial
                    ' Fill appends rows in the order they are read, so the row order of the
                    ' "PosOnSpecial" table follows the ORDER BY.
                    adData.Fill(dsData, "PosOnSpecial")
                End Using
            End Using
        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch expError As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table " & Chr(34) & "PosOnSpecial" & Chr(34) & ": " & expError.Message, expError)
        End Try

        Return dsData
    End Function


    ''' =========================================================================
    ''' GetDataSet: Returns a clsDsPosOnSpecial object filled with records in the
    '''             PosOnSpecial table that match the filter parameters in aspParams.
    ''' =========================================================================
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) _
                                      As clsDsPosOnSpecial

        ' Dataset counterpart of the filtered GetDataTable. It uses the same "[Column] = @Column"
        ' conditions joined with AND and the same '@' check, and with no parameters it returns the
        ' whole table.
        Dim dsData As clsDsPosOnSpecial
        Try
            Dim aliConditions As New List(Of String)
            Dim strSelectStatement As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" & _
                                               " FROM [PosOnSpecial]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A single @ID parameter gives " WHERE [ID] = @ID", the same text the ID overload
                ' of GetDataSet builds. Here, though, the parameter's type and value come from the
                ' caller's SqlParameter.
                aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aliConditions.Count > 0 Then strSelectStatement &= " WHERE " & Join(aliConditions.ToArray, " AND ")

            Using cmSelect As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using adData As New SqlDataAdapter(cmSelect)
                    dsData = New clsDsPosOnSpecial
                    adData.Fill(dsData, "PosOnSpecial")
                End Using
            End Using
        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch expError As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table " & Chr(34) & "PosOnSpecial" & Chr(34) & ": " & expError.Message, expError)
        End Try

        Return dsData
    End Function

    ''' =========================================================================
    ''' GetDataSetSort: Returns a clsDsPosOnSpecial object sorted by strOrderBy 
    '''                   filled with records in the PosOnSpecial table that 
    '''                   match the filter parameters in aspParams.
    ''' =========================================================================
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                              ByVal ParamArray aspParams() As SqlParameter) _
                                          As clsDsPosOnSpecial

        ' Filtered and sorted dataset read: WHERE first, ORDER BY last, as in the parameter
        ' version of GetDataTableSort.
        Dim dsData As clsDsPosOnSpecial
        Try
            Dim aliConditions As New List(Of String)
            Dim strSelectStatement As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" & _
                                               " FROM [PosOnSpecial]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aliConditions.Count > 0 Then strSelectStatement &= " WHERE " & Join(aliConditions.ToArray, " AND ")
            ' Example: @ProductCode set to 5 (not a String, so =) gives "... WHERE [ProductCode] =
            ' @ProductCode ORDER BY " followed by OrderByTerm's result.
            strSelectStatement &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmSelect As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using adData As New SqlDataAdapter(cmSelect)
                    dsData = New clsDsPosOnSpecial
                    adData.Fill(dsData, "PosOnSpecial")
                End Using
            End Using
        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch expError As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table " & Chr(34) & "PosOnSpecial" & Chr(34) & ": " & expError.Message, expError)
        End Try

        Return dsData
    End Function

    ''' =========================================================================
    ''' GetDataSetLike: Returns a clsDsPosOnSpecial object filled with records in the
    '''             PosOnSpecial table that match the filter parameters in aspParams.
    ''' =========================================================================
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                              ByVal ParamArray aspParams() As SqlParameter) _
                                          As clsDsPosOnSpecial

        ' Dataset counterpart of GetDataTableLike: String values use LIKE and all other values use
        ' =.
        Dim dsData As clsDsPosOnSpecial
        Try
            Dim aliConditions As New List(Of String)
            Dim strSelectStatement As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" & _
                                               " FROM [PosOnSpecial]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Wildcards in a String value are interpreted by the server. To search for a
                ' literal '%' or '_', the caller must escape it in the value, for example as
                ' "[%]".
                If TypeOf spParam.Value Is String Then
                    aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aliConditions.Count > 0 Then strSelectStatement &= " WHERE " & Join(aliConditions.ToArray, " AND ")

            Using cmSelect As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using adData As New SqlDataAdapter(cmSelect)
                    dsData = New clsDsPosOnSpecial
                    adData.Fill(dsData, "PosOnSpecial")
                End Using
            End Using
        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch expError As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table " & Chr(34) & "PosOnSpecial" & Chr(34) & ": " & expError.Message, expError)
        End Try

        Return dsData
    End Function

    ''' =========================================================================
    ''' GetDataSetLikeSort: Returns a clsDsPosOnSpecial object sorted by strOrderBy 
    '''                   filled with records in the PosOnSpecial table that 
    '''                   match the filter parameters in aspParams.
    ''' =========================================================================
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                                  ByVal scConnection As SqlConnection, _
                                                  ByVal stTransaction As SqlTransaction, _
                                                  ByVal ParamArray aspParams() As SqlParameter) _
                                              As clsDsPosOnSpecial

        ' Dataset read with the LIKE-capable filter and a sort. Conditions follow the parameter
        ' order and ORDER BY is appended after them.
        Dim dsData As clsDsPosOnSpecial
        Try
            Dim aliConditions As New List(Of String)
            Dim strSelectStatement As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" & _
                                               " FROM [PosOnSpecial]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aliConditions.Count > 0 Then strSelectStatement &= " WHERE " & Join(aliConditions.ToArray, " AND ")
            ' Appended after the WHERE, so a call with no parameters still gets a valid "... FROM
            ' [PosOnSpecial] ORDER BY ..." statement.
            strSelectStatement &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmSelect As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using adData As New SqlDataAdapter(cmSelect)
                    dsData = New clsDsPosOnSpecial
                    adData.Fill(dsData, "PosOnSpecial")
                End Using
            End Using
        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch expError As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table " & Chr(34) & "PosOnSpecial" & Chr(34) & ": " & expError.Message, expError)
        End Try

        Return dsData
    End Function

    ''' =========================================================================
    ''' GetDataSet: Returns a clsDsPosOnSpecial object filled with the record in the
    '''             PosOnSpecial table identified by the specified primary key.
    ''' =========================================================================
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal intID As Integer) _
                                      As clsDsPosOnSpecial

        ' ID lookup that returns a dataset. An unknown ID leaves the result without rows rather
        ' than returning Nothing.
        Dim dsData As clsDsPosOnSpecial
        Try
            Dim strSelectStatement As String = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax], [Enabled], [IsDeleted]" & _
                                               " FROM [PosOnSpecial]" & _
                                               " WHERE [ID] = @ID"
            Using cmSelect As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                ' Typed as SqlDbType.Int by AddWithValue, as in the other ID lookups, and bound to
                ' the single @ID placeholder above.
                cmSelect.Parameters.AddWithValue("@ID", intID)
                Using adData As New SqlDataAdapter(cmSelect)
                    dsData = New clsDsPosOnSpecial
                    adData.Fill(dsData, "PosOnSpecial")
                End Using
            End Using
        Catch expThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch expError As System.Exception
            Throw New System.ApplicationException("clsDbPosOnSpecial.GetDataSet: Error retrieving data from table " & Chr(34) & "PosOnSpecial" & Chr(34) & ": " & expError.Message, expError)
        End Try

        ' Never Nothing when no exception was raised, so callers check the row count of the
        ' dataset's "PosOnSpecial" table to learn whether the ID was found.
        Return dsData
    End Function

End Class
