' Provides shared read and write routines for the [Batch] table, built on SqlCommand and
' SqlDataAdapter. The Update overloads run an UPDATE keyed on fldBatchID on a connection the
' caller has already opened, either with or without a caller-supplied transaction. They take their
' values from a typed clsDrBatch row, from explicit arguments, or from a caller-built list of
' SqlParameters that also decides which columns are set. The retrieval functions open and close
' their own connection from Connection.PcsConnectionString, fill a new clsDtBatch, and return
' either its first row or the whole table. Every routine rethrows ThreadAbortException unchanged
' and wraps any other failure in an ApplicationException that names the method and table and keeps
' the original as InnerException.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatch

    #Region "Field Name constants"

    '=========================================================
    '= NOTE: This region is intented for field name constants -
    '= only. Public properties MUST be placed in
    '= clsDrBatch.vb.
    '=========================================================

    #End Region

    #Region "Data Update"

    ''' <summary>
    ''' Writes all fifteen non-key columns of the Batch record whose fldBatchID equals the ID held
    ''' in drRow, without a transaction. The connection is neither opened nor closed here, so it
    ''' must already be open and the caller keeps ownership of it. If no record has that ID, the
    ''' statement changes nothing and the method still returns normally.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrBatch)

        Try

            'create sql statement
            Dim strUpdate As String = "UPDATE [Batch] SET " _
             & "[fldBatchNo] = @fldBatchNo, " _
             & "[fldBatchDate] = @fldBatchDate, " _
             & "[fldBatchDescription] = @fldBatchDescription, " _
             & "[fldBatchComment] = @fldBatchComment, " _
             & "[fldBatchService] = @fldBatchService, " _
             & "[fldSpecieCode] = @fldSpecieCode, " _
             & "[fldBatchCount] = @fldBatchCount, " _
             & "[fldBatchWeight] = @fldBatchWeight, " _
             & "[fldBatchProcessed] = @fldBatchProcessed, " _
             & "[fldBatchFreight] = @fldBatchFreight, " _
             & "[fldBatchLocationID] = @fldBatchLocationID, " _
             & "[fldBatchColour] = @fldBatchColour, " _
             & "[fldBatchActive] = @fldBatchActive, " _
             & "[fldBatchOperator] = @fldBatchOperator, " _
             & "[fldBatchOverheads] = @fldBatchOverheads" _
             & " WHERE [fldBatchID] = @fldBatchID"

            'create command, add parameters, and execute
            Using cmdUpdate As New SqlCommand(strUpdate, scConnection)
                ' The timeout is in seconds; a statement still running after 30 seconds is
                ' cancelled and surfaces as the wrapped exception below.
                cmdUpdate.CommandTimeout = 30
                With cmdUpdate.Parameters
                    ' The key comes from the row's current value, so the WHERE clause targets
                    ' whatever ID the row holds now. Any column holding DBNull in the row is
                    ' passed through and stored as SQL NULL.
                    .Add("@fldBatchID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldBatchID)
                    .Add("@fldBatchNo", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldBatchNo)
                    .Add("@fldBatchDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldBatchDate)
                    .Add("@fldBatchDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldBatchDescription)
                    .Add("@fldBatchComment", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldBatchComment)
                    .Add("@fldBatchService", SqlDbType.Bit).Value = drRow.Item(FieldNamefldBatchService)
                    .Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldSpecieCode)
                    .Add("@fldBatchCount", SqlDbType.Int).Value = drRow.Item(FieldNamefldBatchCount)
                    .Add("@fldBatchWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldBatchWeight)
                    .Add("@fldBatchProcessed", SqlDbType.Bit).Value = drRow.Item(FieldNamefldBatchProcessed)
                    .Add("@fldBatchFreight", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldBatchFreight)
                    .Add("@fldBatchLocationID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldBatchLocationID)
                    .Add("@fldBatchColour", SqlDbType.Int).Value = drRow.Item(FieldNamefldBatchColour)
                    .Add("@fldBatchActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldBatchActive)
                    .Add("@fldBatchOperator", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldBatchOperator)
                    .Add("@fldBatchOverheads", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldBatchOverheads)
                End With
                ' The affected-row count returned here is discarded, so callers cannot tell a
                ' matched update from one that touched no record.
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrowing here stops the general handler below from wrapping a thread abort, so the
            ' abort keeps its own type as it unwinds.
            Throw

        Catch ex As Exception
            ' Converts every other failure into an ApplicationException prefixed with the method
            ' and table names. The original exception stays available as InnerException for
            ' diagnosis.
            Throw New ApplicationException("clsDbBatch.Update: Error updating record in table ""Batch"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates only the columns named by the supplied parameters for the record with the given ID,
    ''' on an already-open connection and without a transaction. Each parameter name, minus its
    ''' leading '@', must exactly match a column name, because that name becomes the column in the
    ''' SET list.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldBatchID As Long, _
     ByVal ParamArray aspParams() As SqlParameter)

        'update only fields given in parameters

        Dim strUpdate As String
        ' Collects one "[column] = @column" fragment per parameter. The fragments are later joined
        ' with commas to form the SET clause.
        Dim lstFields As New List(Of String)

        ' When no parameters are passed, the SET clause is empty and the server rejects the
        ' statement. That error then surfaces as the wrapped ApplicationException.
        Try

            'create field/parameter list and validate parameter names
            For Each spParam As SqlParameter In aspParams
                ' Each name is checked before any SQL is built, so a single bad name aborts the
                ' whole update and nothing is sent to the server.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' For example, a parameter named "@fldBatchComment" yields "[fldBatchComment]
                    ' = @fldBatchComment".
                    lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            'create sql statement
            strUpdate = "UPDATE [Batch] SET " & String.Join(", ", lstFields.ToArray) _
             & " WHERE [fldBatchID] = @fldBatchID"

            'create command, add parameters, and execute
            Using cmdUpdate As New SqlCommand(strUpdate, scConnection)
                cmdUpdate.CommandTimeout = 30
                ' The key is bound from the argument, not from aspParams, so the record being
                ' updated is fixed by lngfldBatchID whatever columns are being set.
                cmdUpdate.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                ' AddRange attaches the caller's own SqlParameter objects to this command. ADO.NET
                ' lets a parameter belong to only one collection at a time, so the same instances
                ' cannot be reused in a later call.
                cmdUpdate.Parameters.AddRange(aspParams)
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.Update: Error updating record in table ""Batch"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Writes every non-key column from explicit arguments inside the caller's transaction.
    ''' Committing or rolling back is left to whoever owns stTransaction. The last five arguments
    ''' accept Nothing, which is stored as SQL NULL; the others are bound exactly as given.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
      ByVal lngfldBatchID As Long, ByVal lngfldBatchNo As Long, ByVal dtfldBatchDate As Date, _
      ByVal strfldBatchDescription As String, ByVal strfldBatchComment As String, ByVal blnfldBatchService As Boolean, _
      ByVal shtfldSpecieCode As Short, ByVal intfldBatchCount As Integer, ByVal decfldBatchWeight As Decimal, _
      ByVal blnfldBatchProcessed As Boolean, ByVal decfldBatchFreight As Decimal, _
      ByVal lngfldBatchLocationID As Long?, ByVal intfldBatchColour As Integer?, _
      ByVal blnfldBatchActive As Boolean?, ByVal strfldBatchOperator As String, _
      ByVal decfldBatchOverheads As Decimal?)

        Try

            'create sql statement
            Dim strUpdate As String = "UPDATE [Batch] SET [fldBatchNo] = @fldBatchNo, [fldBatchDate] = @fldBatchDate, [fldBatchDescription] = @fldBatchDescription, [fldBatchComment] = @fldBatchComment, [fldBatchService] = @fldBatchService, [fldSpecieCode] = @fldSpecieCode, [fldBatchCount] = @fldBatchCount, [fldBatchWeight] = @fldBatchWeight, [fldBatchProcessed] = @fldBatchProcessed, [fldBatchFreight] = @fldBatchFreight, [fldBatchLocationID] = @fldBatchLocationID, [fldBatchColour] = @fldBatchColour, [fldBatchActive] = @fldBatchActive, [fldBatchOperator] = @fldBatchOperator, [fldBatchOverheads] = @fldBatchOverheads WHERE [fldBatchID] = @fldBatchID"

            'create command, add parameters, and execute
            Using cmdUpdate As New SqlCommand(strUpdate, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                ' These value-type arguments cannot be Nothing, so they are bound directly with no
                ' NULL handling.
                cmdUpdate.Parameters.Add("@fldBatchNo", SqlDbType.BigInt).Value = lngfldBatchNo
                cmdUpdate.Parameters.Add("@fldBatchDate", SqlDbType.DateTime).Value = dtfldBatchDate
                cmdUpdate.Parameters.Add("@fldBatchDescription", SqlDbType.VarChar).Value = strfldBatchDescription
                cmdUpdate.Parameters.Add("@fldBatchComment", SqlDbType.VarChar).Value = strfldBatchComment
                cmdUpdate.Parameters.Add("@fldBatchService", SqlDbType.Bit).Value = blnfldBatchService
                cmdUpdate.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                cmdUpdate.Parameters.Add("@fldBatchCount", SqlDbType.Int).Value = intfldBatchCount
                cmdUpdate.Parameters.Add("@fldBatchWeight", SqlDbType.Money).Value = decfldBatchWeight
                cmdUpdate.Parameters.Add("@fldBatchProcessed", SqlDbType.Bit).Value = blnfldBatchProcessed
                cmdUpdate.Parameters.Add("@fldBatchFreight", SqlDbType.Decimal).Value = decfldBatchFreight
                ' A SqlParameter whose Value is Nothing counts as not supplied and makes the
                ' statement fail, so a missing value is bound as DBNull instead. For example,
                ' Nothing stores NULL in fldBatchLocationID, while 42 stores 42.
                If lngfldBatchLocationID Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = lngfldBatchLocationID
                End If
                If intfldBatchColour Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldBatchColour", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldBatchColour", SqlDbType.Int).Value = intfldBatchColour
                End If
                If blnfldBatchActive Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldBatchActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldBatchActive", SqlDbType.Bit).Value = blnfldBatchActive
                End If
                ' The operator string is treated like the nullable value arguments above: Nothing
                ' becomes NULL, and any other string, including an empty one, is stored as given.
                If strfldBatchOperator Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldBatchOperator", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldBatchOperator", SqlDbType.VarChar).Value = strfldBatchOperator
                End If
                If decfldBatchOverheads Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldBatchOverheads", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldBatchOverheads", SqlDbType.Decimal).Value = decfldBatchOverheads
                End If

                ' The command runs inside stTransaction, so the change stays uncommitted until the
                ' caller commits it, and a rollback discards it.
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.Update: Error updating record in table ""Batch"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Does the same work as the row-based overload above, but enlists the command in
    ''' stTransaction. This matters because SqlClient refuses to run a command on a connection that
    ''' has a pending local transaction unless the command carries that transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrBatch)

        Try

            'create sql statement
            Dim strUpdate As String = "UPDATE [Batch] SET " _
             & "[fldBatchNo] = @fldBatchNo, " _
             & "[fldBatchDate] = @fldBatchDate, " _
             & "[fldBatchDescription] = @fldBatchDescription, " _
             & "[fldBatchComment] = @fldBatchComment, " _
             & "[fldBatchService] = @fldBatchService, " _
             & "[fldSpecieCode] = @fldSpecieCode, " _
             & "[fldBatchCount] = @fldBatchCount, " _
             & "[fldBatchWeight] = @fldBatchWeight, " _
             & "[fldBatchProcessed] = @fldBatchProcessed, " _
             & "[fldBatchFreight] = @fldBatchFreight, " _
             & "[fldBatchLocationID] = @fldBatchLocationID, " _
             & "[fldBatchColour] = @fldBatchColour, " _
             & "[fldBatchActive] = @fldBatchActive, " _
             & "[fldBatchOperator] = @fldBatchOperator, " _
             & "[fldBatchOverheads] = @fldBatchOverheads" _
             & " WHERE [fldBatchID] = @fldBatchID"

            'create command, add parameters, and execute
            Using cmdUpdate As New SqlCommand(strUpdate, scConnection, stTransaction)
                ' The timeout is in seconds, as in the other overloads.
                cmdUpdate.CommandTimeout = 30
                With cmdUpdate.Parameters
                    .Add("@fldBatchID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldBatchID)
                    .Add("@fldBatchNo", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldBatchNo)
                    .Add("@fldBatchDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldBatchDate)
                    .Add("@fldBatchDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldBatchDescription)
                    .Add("@fldBatchComment", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldBatchComment)
                    .Add("@fldBatchService", SqlDbType.Bit).Value = drRow.Item(FieldNamefldBatchService)
                    .Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldSpecieCode)
                    .Add("@fldBatchCount", SqlDbType.Int).Value = drRow.Item(FieldNamefldBatchCount)
                    .Add("@fldBatchWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldBatchWeight)
                    .Add("@fldBatchProcessed", SqlDbType.Bit).Value = drRow.Item(FieldNamefldBatchProcessed)
                    .Add("@fldBatchFreight", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldBatchFreight)
                    .Add("@fldBatchLocationID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldBatchLocationID)
                    .Add("@fldBatchColour", SqlDbType.Int).Value = drRow.Item(FieldNamefldBatchColour)
                    .Add("@fldBatchActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldBatchActive)
                    .Add("@fldBatchOperator", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldBatchOperator)
                    .Add("@fldBatchOverheads", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldBatchOverheads)
                End With
                ' This update becomes permanent only when the caller commits stTransaction.
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.Update: Error updating record in table ""Batch"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Works like the partial-field overload above, with the same naming rule and the same failure
    ''' when no parameters are given, but runs inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
     ByVal lngfldBatchID As Long, ByVal ParamArray aspParams() As SqlParameter)

        'update only fields given in parameters

        Dim strUpdate As String
        Dim lstFields As New List(Of String)

        Try

            'create field/parameter list and validate parameter names
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            'create sql statement
            strUpdate = "UPDATE [Batch] SET " & String.Join(", ", lstFields.ToArray) _
             & " WHERE [fldBatchID] = @fldBatchID"

            'create command, add parameters, and execute
            Using cmdUpdate As New SqlCommand(strUpdate, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                ' The caller's parameters follow the key, and all of them execute under
                ' stTransaction on the caller's open connection.
                cmdUpdate.Parameters.AddRange(aspParams)
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.Update: Error updating record in table ""Batch"": " & ex.Message, ex)

        End Try

    End Sub

    #End Region

    #Region "Data Retrieval"

    ''' <summary>
    ''' Reads the entire Batch table and returns its first row, or Nothing when the table is empty.
    ''' There is no ORDER BY, so which record counts as first is left to the server. This function
    ''' and every retrieval function below opens its own connection, so it cannot take part in a
    ''' transaction opened on a caller's connection.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrBatch

        Dim drBatch As clsDrBatch = Nothing

        Try

            Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

            ' The Using block closes and releases the connection even when the fill throws.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmSelect As New SqlCommand(strSql, scConnection)
                    cmSelect.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        ' A typed table is filled so the rows it produces can be cast to
                        ' clsDrBatch below.
                        Using dtBatch As New clsDtBatch
                            daAdapter.Fill(dtBatch)
                            If dtBatch.Rows.Count > 0 Then
                                ' DirectCast succeeds only if clsDtBatch creates clsDrBatch rows;
                                ' any other row type raises an InvalidCastException, which is then
                                ' wrapped.
                                drBatch = DirectCast(dtBatch.Rows(0), clsDrBatch)
                            End If
                        End Using
                    End Using
                End Using

                ' The connection is closed explicitly once the data is read; the enclosing Using
                ' would close it anyway on any exit path.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataRow: Error retrieving data from table ""Batch"": " & ex.Message, ex)

        End Try

        Return drBatch

    End Function

    ''' <summary>
    ''' Returns the first Batch record whose columns equal all the supplied parameter values, or
    ''' Nothing when none match. Each parameter name without its '@' must match a column name, and
    ''' with no parameters every record qualifies.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrBatch

        Dim drBatch As clsDrBatch = Nothing

        Try

            Dim strSql As String
            Dim lstParams As New List(Of String)

            strSql = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the name, where the Update overloads
                    ' strip only the leading one. For example, "@fldSpecieCode" yields
                    ' "[fldSpecieCode] = @fldSpecieCode".
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' When the list is empty, the WHERE clause is left off entirely, so the query behaves
            ' like the parameterless GetDataRow.
            If lstParams.Count > 0 Then
                ' Conditions are ANDed, so every parameter must match. For example, @fldBatchNo
                ' and @fldBatchActive give "WHERE [fldBatchNo] = @fldBatchNo AND [fldBatchActive]
                ' = @fldBatchActive". A DBNull value turns into "= NULL", which matches no record
                ' under the default ANSI_NULLS setting.
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmSelect As New SqlCommand(strSql, scConnection)
                    cmSelect.CommandTimeout = 30
                    ' The caller's parameter objects are bound to this command, so they match the
                    ' placeholders built above by name.
                    cmSelect.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        Using dtBatch As New clsDtBatch
                            daAdapter.Fill(dtBatch)
                            If dtBatch.Rows.Count > 0 Then
                                drBatch = DirectCast(dtBatch.Rows(0), clsDrBatch)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataRow: Error retrieving data from table ""Batch"": " & ex.Message, ex)

        End Try

        Return drBatch

    End Function

    ''' <summary>
    ''' Works like the filtered GetDataRow, but matches string-valued parameters with LIKE so
    ''' callers can pass SQL wildcards. Parameters holding any other type are still compared with
    ''' '='.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrBatch

        Dim drBatch As clsDrBatch = Nothing

        Try

            Dim strSql As String
            Dim lstParams As New List(Of String)

            strSql = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The choice depends on the runtime type of Value, not on the parameter's
                    ' SqlDbType. A VarChar parameter that holds DBNull or Nothing therefore gets
                    ' '=' instead of LIKE.
                    If TypeOf spParam.Value Is String Then
                        ' For example, @fldBatchDescription = "Lamb%" together with @fldSpecieCode
                        ' = 3 produces "WHERE [fldBatchDescription] LIKE @fldBatchDescription AND
                        ' [fldSpecieCode] = @fldSpecieCode".
                        lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using cmSelect As New SqlCommand(strSql, scConnection)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        Using dtBatch As New clsDtBatch
                            daAdapter.Fill(dtBatch)
                            If dtBatch.Rows.Count > 0 Then
                                drBatch = DirectCast(dtBatch.Rows(0), clsDrBatch)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataRow: Error retrieving data from table ""Batch"": " & ex.Message, ex)

        End Try

        Return drBatch

    End Function

    ''' <summary>
    ''' Returns the Batch record with the given ID, or Nothing when no record has it.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngfldBatchID As Long) As clsDrBatch

        Dim drBatch As clsDrBatch = Nothing

        Try

            Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch] WHERE [fldBatchID] = @fldBatchID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmSelect As New SqlCommand(strSql, scConnection)
                    cmSelect.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, which maps to
                    ' BigInt and so matches the type the Update overloads use for the key.
                    cmSelect.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)
                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        Using dtBatch As New clsDtBatch
                            daAdapter.Fill(dtBatch)
                            If dtBatch.Rows.Count > 0 Then
                                drBatch = DirectCast(dtBatch.Rows(0), clsDrBatch)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataRow: Error retrieving data from table ""Batch"": " & ex.Message, ex)

        End Try

        Return drBatch

    End Function

    ''' <summary>
    ''' Returns every Batch record as a new clsDtBatch, which is empty rather than Nothing when the
    ''' table has no rows.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtBatch

        Dim dtBatch As clsDtBatch

        Try

            Dim strSql As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmSelect As New SqlCommand(strSql, scConnection)
                    cmSelect.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        ' Unlike the row functions, this table is created outside a Using block
                        ' because it is handed back. The caller owns it and is responsible for
                        ' disposing it.
                        dtBatch = New clsDtBatch
                        daAdapter.Fill(dtBatch)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.GetDataTable: Error retrieving data from table ""Batch"": " & ex.Message, ex)

        End Try

        ' The table is reached only after a successful fill; any failure during the fill leaves
        ' through the wrapped exception instead.
        Return dtBatch

    End Function

    #End Region

End Class
