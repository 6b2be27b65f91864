' Gives the rest of the program static routines that change and read rows of the GiftCardLog table
' through ADO.NET SqlClient. The Update overloads run on a connection the caller supplies, some
' inside the caller's transaction. Every query method opens and closes its own connection from
' Connection.PcsConnectionString. Several overloads build their SET or WHERE text from the
' caller's SqlParameter names, stripping the leading '@' to get the column name, and then bind
' those same parameter objects to the command. Results are filled into clsDtGiftCardLog tables,
' and the row getters return the first row or Nothing. Every failure except a thread abort is
' rethrown as ApplicationException, prefixed with the method label and the table name.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGiftCardLog

#Region "Field Name Constants"

#End Region
#Region "Modification Methods"

    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, guidGiftCardLogID As Guid, ByVal ParamArray aspParams() As SqlParameter)
        ' All four Update overloads share this label, so a wrapped message does not say which
        ' overload failed.
        Const THIS_METHOD_NAME As String = "clsDbGiftCardLog.Update"
        Try

            Dim aspFields As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                ' This check throws inside the Try, so the catch below wraps it and prepends the
                ' method label. TrimStart removes every leading '@', so "@@Operation" maps to
                ' column [Operation] while the placeholder keeps its full name.
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aspFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strQuery As String = _
                "UPDATE [GiftCardLog] SET " & String.Join(", ", aspFields.ToArray) & " " & _
                "WHERE [GiftCardLogID] = @GiftCardLogID"

            Using cmdToExecute As New SqlClient.SqlCommand(strQuery, scConnection)

                ' Thirty seconds is also SqlCommand's default; an update that runs longer raises a
                ' timeout SqlException, which the catch wraps.
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@GiftCardLogID", SqlDbType.UniqueIdentifier).Value = guidGiftCardLogID
                ' The caller's parameter objects are attached, not copied. Each instance then
                ' belongs to this command's collection and cannot be added to another
                ' SqlParameterCollection in a later call.
                cmdToExecute.Parameters.AddRange(aspParams)
                ' The affected-row count is discarded, so an ID that matches no row completes
                ' without error.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unwrapped. This catch must stay ahead of the general one,
            ' which would otherwise also match it.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so SqlException details such as
            ' error numbers remain reachable.
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error updating record in table ""GiftCardLog"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites every data column of one row inside the caller's transaction, which must belong
    ''' to scConnection or SqlClient refuses to execute. Example: decAmountAdded = 25.00 and
    ''' decAmountDeducted = Nothing write 25.00 and NULL. NewBalance is not nullable here, so it is
    ''' always written.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, guidGiftCardLogID As Guid, intGiftCardID As Integer, dtTimestampUTC As DateTime, strOperation As String, decAmountAdded As Decimal?, decAmountDeducted As Decimal?, decNewBalance As Decimal)
        Const THIS_METHOD_NAME As String = "clsDbGiftCardLog.Update"
        Try

            Dim strQuery As String = _
                "UPDATE [GiftCardLog] SET [GiftCardID] = @GiftCardID, [TimestampUTC] = @TimestampUTC, [Operation] = @Operation, [AmountAdded] = @AmountAdded, [AmountDeducted] = @AmountDeducted, [NewBalance] = @NewBalance " & _
                "WHERE [GiftCardLogID] = @GiftCardLogID"

            Using cmdToExecute As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@GiftCardLogID", SqlDbType.UniqueIdentifier).Value = guidGiftCardLogID
                cmdToExecute.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = intGiftCardID
                ' DateTime2 sends the value with its full fractional-second precision. The
                ' DateTime's Kind is not converted, so the value is stored exactly as given.
                cmdToExecute.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = dtTimestampUTC
                ' No size is declared, so SqlClient sizes the parameter from the string it
                ' receives.
                cmdToExecute.Parameters.Add("@Operation", SqlDbType.VarChar).Value = strOperation
                ' A Nothing nullable must become DBNull.Value. A parameter whose Value is Nothing
                ' is not sent at all, and the server reports it as a missing parameter.
                If decAmountAdded Is Nothing Then
                    cmdToExecute.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = decAmountAdded
                End If
                If decAmountDeducted Is Nothing Then
                    cmdToExecute.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = decAmountDeducted
                End If
                cmdToExecute.Parameters.Add("@NewBalance", SqlDbType.Decimal).Value = decNewBalance
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error updating record in table ""GiftCardLog"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same UPDATE as the value overload, but each value is read from the typed row through the
    ''' FieldName constants. A DataRow column holding null reads back as DBNull.Value, so the
    ''' nullable amounts need no Nothing test and reach the server as NULL.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, drRow As clsDrGiftCardLog)
        Const THIS_METHOD_NAME As String = "clsDbGiftCardLog.Update"
        Try

            Dim strQuery As String = _
                "UPDATE [GiftCardLog] SET [GiftCardID] = @GiftCardID, [TimestampUTC] = @TimestampUTC, [Operation] = @Operation, [AmountAdded] = @AmountAdded, [AmountDeducted] = @AmountDeducted, [NewBalance] = @NewBalance " & _
                "WHERE [GiftCardLogID] = @GiftCardLogID"

            Using cmdToExecute As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30
                ' The key is the row's current value, so if GiftCardLogID was changed in memory,
                ' the update targets the new ID rather than the one originally loaded.
                cmdToExecute.Parameters.Add("@GiftCardLogID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameGiftCardLogID)
                cmdToExecute.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = drRow(FieldNameGiftCardID)
                cmdToExecute.Parameters.Add("@TimestampUTC", SqlDbType.DateTime2).Value = drRow(FieldNameTimestampUTC)
                cmdToExecute.Parameters.Add("@Operation", SqlDbType.VarChar).Value = drRow(FieldNameOperation)
                cmdToExecute.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = drRow(FieldNameAmountAdded)
                cmdToExecute.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = drRow(FieldNameAmountDeducted)
                cmdToExecute.Parameters.Add("@NewBalance", SqlDbType.Decimal).Value = drRow(FieldNameNewBalance)
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error updating record in table ""GiftCardLog"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of the first overload, with the same SET-list construction from parameter
    ''' names. The command is enlisted in stTransaction, which must belong to scConnection, and the
    ''' change becomes permanent only when the caller commits.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, guidGiftCardLogID As Guid, ByVal ParamArray aspParams() As SqlParameter)
        Const THIS_METHOD_NAME As String = "clsDbGiftCardLog.Update"
        Try

            Dim aspFields As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: "@Operation" and "@NewBalance" give "UPDATE [GiftCardLog] SET
                ' [Operation] = @Operation, [NewBalance] = @NewBalance WHERE [GiftCardLogID] =
                ' @GiftCardLogID".
                aspFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            Dim strQuery As String = _
                "UPDATE [GiftCardLog] SET " & String.Join(", ", aspFields.ToArray) & " " & _
                "WHERE [GiftCardLogID] = @GiftCardLogID"

            Using cmdToExecute As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@GiftCardLogID", SqlDbType.UniqueIdentifier).Value = guidGiftCardLogID
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error updating record in table ""GiftCardLog"": " & ex.Message, ex)
        End Try
    End Sub

#End Region
#Region "Querying Methods"

    ''' <summary>
    ''' Loads the whole table and returns only its first row, or Nothing when the table is empty. No
    ''' ORDER BY is sent, so the server decides which row comes first, and that row may differ
    ''' between calls.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrGiftCardLog
        Const THIS_METHOD_NAME As String = "clsDbGiftCardLog.GetDataRow"
        GetDataRow = Nothing
        Try

            Dim strQuery As String = _
                "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                "FROM [GiftCardLog]"

            ' Each query opens its own connection and disposes it at End Using. These methods
            ' therefore need no connection from the caller and never take part in a caller's
            ' transaction.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As New SqlClient.SqlCommand(strQuery, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    Using adpToFillDataTable As New SqlClient.SqlDataAdapter(cmdToExecute)

                        Using dt As New clsDtGiftCardLog

                            ' Fill uses the already-open connection and leaves it open. The
                            ' DirectCast below relies on the typed table producing
                            ' clsDrGiftCardLog rows; otherwise it throws InvalidCastException,
                            ' which is then wrapped.
                            adpToFillDataTable.Fill(dt)
                            If dt.Rows.Count > 0 Then GetDataRow = DirectCast(dt.Rows(0), clsDrGiftCardLog)

                        End Using
                    End Using
                End Using

                ' Disposal at End Using would also close the connection; this explicit Close runs
                ' only when nothing threw.
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""GiftCardLog"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrGiftCardLog
        Const THIS_METHOD_NAME As String = "clsDbGiftCardLog.GetDataRow"
        GetDataRow = Nothing
        Try
            Dim strQuery As String
            Dim aspFields As New List(Of String)

            strQuery = _
                "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                "FROM [GiftCardLog]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim, unlike the TrimStart used by Update, also strips trailing '@', so
                ' "@Operation@" maps to column [Operation] while the placeholder keeps its full
                ' name.
                aspFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aspFields.Count > 0 Then strQuery &= " WHERE " & Join(aspFields.ToArray(), " AND ")

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As New SqlClient.SqlCommand(strQuery, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' These same objects bind the placeholders built above, so their names match
                    ' by construction.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpToFillDataTable As New SqlClient.SqlDataAdapter(cmdToExecute)

                        Using dt As New clsDtGiftCardLog

                            adpToFillDataTable.Fill(dt)
                            If dt.Rows.Count > 0 Then GetDataRow = DirectCast(dt.Rows(0), clsDrGiftCardLog)

                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""GiftCardLog"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrGiftCardLog
        Const THIS_METHOD_NAME As String = "clsDbGiftCardLog.GetDataRow"
        GetDataRowLike = Nothing
        Try
            Dim strQuery As String
            Dim aspFields As New List(Of String)

            strQuery = _
                "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                "FROM [GiftCardLog]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The test looks at the Value's runtime type, not the parameter's SqlDbType, so a
                ' VarChar parameter holding Nothing or DBNull falls to '='.
                If TypeOf (spParam.Value) Is String Then
                    aspFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aspFields.Count > 0 Then strQuery &= " WHERE " & Join(aspFields.ToArray(), " AND ")

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As New SqlClient.SqlCommand(strQuery, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpToFillDataTable As New SqlClient.SqlDataAdapter(cmdToExecute)

                        Using dt As New clsDtGiftCardLog

                            adpToFillDataTable.Fill(dt)
                            If dt.Rows.Count > 0 Then GetDataRowLike = DirectCast(dt.Rows(0), clsDrGiftCardLog)

                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""GiftCardLog"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Looks up one row by its key; an unknown ID returns Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow(guidGiftCardLogID As Guid) As clsDrGiftCardLog
        Const THIS_METHOD_NAME As String = "clsDbGiftCardLog.GetDataRow"
        GetDataRow = Nothing
        Try

            Dim strQuery As String = _
                "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                "FROM [GiftCardLog] " & _
                "WHERE [GiftCardLogID] = @GiftCardLogID"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As New SqlClient.SqlCommand(strQuery, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' AddWithValue infers UniqueIdentifier from the Guid, the same type the Update
                    ' overloads declare explicitly.
                    cmdToExecute.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)

                    Using adpToFillDataTable As New SqlClient.SqlDataAdapter(cmdToExecute)

                        Using dt As New clsDtGiftCardLog

                            adpToFillDataTable.Fill(dt)
                            If dt.Rows.Count > 0 Then GetDataRow = DirectCast(dt.Rows(0), clsDrGiftCardLog)

                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""GiftCardLog"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row, loading the whole table into memory. An empty table comes back as an
    ''' empty clsDtGiftCardLog rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtGiftCardLog
        Const THIS_METHOD_NAME As String = "clsDbGiftCardLog.GetDataTable"
        Try

            Dim strQuery As String = _
                "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                "FROM [GiftCardLog]"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As New SqlClient.SqlCommand(strQuery, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    Using adpToFillDataTable As New SqlClient.SqlDataAdapter(cmdToExecute)

                        ' The table is created here and handed to the caller, who then owns it.
                        ' Unlike the tables in the row getters, it is not disposed by a Using
                        ' block.
                        GetDataTable = New clsDtGiftCardLog()
                        adpToFillDataTable.Fill(GetDataTable)

                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""GiftCardLog"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Like GetDataTable, but ordered by strOrderBy. Column names cannot be sent as SQL parameters,
    ''' so the sort text is screened by IsSafeOrderBy first, then turned into the ORDER BY clause by
    ''' OrderByTerm and concatenated into the query.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String) As clsDtGiftCardLog
        Const THIS_METHOD_NAME As String = "clsDbGiftCardLog.GetDataTable"
        Try
            ' A rejected expression throws here and is wrapped by the catch, so no connection is
            ' opened for it. Nothing passes this check.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)

            Dim strQuery As String = _
                "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                "FROM [GiftCardLog] ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As New SqlClient.SqlCommand(strQuery, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    Using adpToFillDataTable As New SqlClient.SqlDataAdapter(cmdToExecute)

                        GetDataTableSort = New clsDtGiftCardLog()
                        adpToFillDataTable.Fill(GetDataTableSort)

                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""GiftCardLog"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows matching every parameter, joined with AND. With no parameters it returns
    ''' the whole table, just like the parameterless overload.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtGiftCardLog
        Const THIS_METHOD_NAME As String = "clsDbGiftCardLog.GetDataTable"
        Try
            Dim strQuery As String
            Dim aspFields As New List(Of String)

            strQuery = _
                "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                "FROM [GiftCardLog]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aspFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aspFields.Count > 0 Then strQuery &= " WHERE " & Join(aspFields.ToArray(), " AND ")

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As New SqlClient.SqlCommand(strQuery, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpToFillDataTable As New SqlClient.SqlDataAdapter(cmdToExecute)

                        GetDataTable = New clsDtGiftCardLog()
                        adpToFillDataTable.Fill(GetDataTable)

                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""GiftCardLog"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the equality filter with sorting. WHERE is appended before ORDER BY, as SQL grammar
    ''' requires. The sort text is checked after the filter is built but before any connection
    ''' opens, so an invalid expression costs no round trip.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtGiftCardLog
        Const THIS_METHOD_NAME As String = "clsDbGiftCardLog.GetDataTable"
        Try
            Dim strQuery As String
            Dim aspFields As New List(Of String)

            strQuery = _
                "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                "FROM [GiftCardLog]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aspFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aspFields.Count > 0 Then strQuery &= " WHERE " & Join(aspFields.ToArray(), " AND ")
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As New SqlClient.SqlCommand(strQuery, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpToFillDataTable As New SqlClient.SqlDataAdapter(cmdToExecute)

                        GetDataTableSort = New clsDtGiftCardLog()
                        adpToFillDataTable.Fill(GetDataTableSort)

                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""GiftCardLog"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtGiftCardLog
        Const THIS_METHOD_NAME As String = "clsDbGiftCardLog.GetDataTable"
        Try
            Dim strQuery As String
            Dim aspFields As New List(Of String)

            strQuery = _
                "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] " & _
                "FROM [GiftCardLog]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    aspFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aspFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aspFields.Count > 0 Then strQuery &= " WHERE " & Join(aspFields.ToArray(), " AND ")

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As New SqlClient.SqlCommand(strQuery, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using adpToFillDataTable As New SqlClient.SqlDataAdapter(cmdToExecute)

                        GetDataTableLike = New clsDtGiftCardLog()
                        adpToFillDataTable.Fill(GetDataTableLike)

                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""GiftCardLog"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Tests a sort expression against SortListOrBlankPattern. Nothing returns True before the
    ''' regex runs, because Regex.IsMatch throws ArgumentNullException on null input. OrderByTerm
    ''' then decides the clause built for Nothing.
    ''' </summary>
    Private Shared Function IsSafeOrderBy(strOrderBy As String) As Boolean
        If strOrderBy Is Nothing Then Return True
        Return System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern)
    End Function

#End Region
End Class
