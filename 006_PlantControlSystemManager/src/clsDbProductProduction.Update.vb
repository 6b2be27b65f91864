' Writes changed values back to existing rows of the ProductProduction table, each row found by
' the pair of product code and production machine in the WHERE clause. The Update overloads come
' in three connection styles: opening and closing a private connection from the shared connection
' string, running on a connection the caller has already opened, or running on that connection
' inside the caller's transaction. Each style accepts all seven data values as nullable arguments,
' or a row object read through the class's field-name constants, or (in the first two styles) a
' set of SqlParameters whose names choose which columns to set. Every overload rethrows thread
' aborts unchanged and wraps every other failure in an ApplicationException that keeps the
' original as its inner exception.
Partial Friend NotInheritable Class clsDbProductProduction

#Region " Public Standard Methods "

    ''' <summary>
    ''' Overwrites all seven data columns of the matching row. An argument without a value is
    ''' written as NULL rather than leaving the column as it was, so callers must pass current
    ''' values for columns they do not mean to clear. The affected-row count is not checked, so a
    ''' key with no matching row finishes without any error.
    ''' </summary>
    Friend Overloads Shared Sub Update( _
        ByVal strfldProductCode As String, _
        ByVal strfldProductProductionMachine As String, _
        ByVal decfldProductProductionPackedQTY As System.Nullable(Of Decimal), _
        ByVal decfldProductProductionPackedWeight As System.Nullable(Of Decimal), _
        ByVal decfldProductProductionPackets As System.Nullable(Of Decimal), _
        ByVal decfldProductProductionTargetQTY As System.Nullable(Of Decimal), _
        ByVal decfldProductProductionTargetWGT As System.Nullable(Of Decimal), _
        ByVal decfldProductProductionPicked As System.Nullable(Of Decimal), _
        ByVal intfldProductProductionConfigCode As System.Nullable(Of Integer))

        ' The statement text is fixed and every value reaches the server as a parameter, never
        ' spliced into the text, so quotes or brackets inside a product code or machine name stay
        ' part of the value.
        Const strSqlUpdate As String = _
            "UPDATE [ProductProduction]" & _
            " SET" & _
                " [fldProductProductionPackedQTY] = @fldProductProductionPackedQTY" & _
                ", [fldProductProductionPackedWeight] = @fldProductProductionPackedWeight" & _
                ", [fldProductProductionPackets] = @fldProductProductionPackets" & _
                ", [fldProductProductionTargetQTY] = @fldProductProductionTargetQTY" & _
                ", [fldProductProductionTargetWGT] = @fldProductProductionTargetWGT" & _
                ", [fldProductProductionPicked] = @fldProductProductionPicked" & _
                ", [fldProductProductionConfigCode] = @fldProductProductionConfigCode" & _
            " WHERE" & _
                " [fldProductCode] = @fldProductCode" & _
                " AND [fldProductProductionMachine] = @fldProductProductionMachine"

        ' The Try covers opening the connection as well as running the command, so a failed
        ' connection attempt is wrapped the same way as a failed update.
        Try
            ' The connection lives only for this call; its Using block disposes it, which also
            ' closes it, even when an exception leaves the block before the explicit Close below.
            Using cnSql As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()

                Using cmSql As New SqlClient.SqlCommand(strSqlUpdate, cnSql)
                    ' A command still running after 30 seconds is cancelled with a timeout
                    ' exception, which the catch below wraps like any other failure.
                    cmSql.CommandTimeout = 30

                    ' SqlClient binds parameters by name, so the order of these Add calls need not
                    ' follow the order of placeholders in the statement; the VarChar parameters
                    ' have no size set, so it is taken from each value's length.
                    cmSql.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    cmSql.Parameters.Add("@fldProductProductionMachine", SqlDbType.VarChar).Value = strfldProductProductionMachine

                    ' A nullable argument without a value must become DBNull.Value, because
                    ' SqlClient treats a parameter whose Value is Nothing as not supplied and the
                    ' command fails; a present value is boxed as its plain Decimal.
                    If Not decfldProductProductionPackedQTY.HasValue Then
                        cmSql.Parameters.Add("@fldProductProductionPackedQTY", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        ' Money keeps four decimal places, so a value such as 12.34567 cannot keep
                        ' its fifth decimal, and a value outside the money range fails when the
                        ' command runs and comes back through the wrapping catch.
                        cmSql.Parameters.Add("@fldProductProductionPackedQTY", SqlDbType.Money).Value = decfldProductProductionPackedQTY
                    End If

                    If Not decfldProductProductionPackedWeight.HasValue Then
                        cmSql.Parameters.Add("@fldProductProductionPackedWeight", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmSql.Parameters.Add("@fldProductProductionPackedWeight", SqlDbType.Money).Value = decfldProductProductionPackedWeight
                    End If

                    If Not decfldProductProductionPackets.HasValue Then
                        cmSql.Parameters.Add("@fldProductProductionPackets", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmSql.Parameters.Add("@fldProductProductionPackets", SqlDbType.Money).Value = decfldProductProductionPackets
                    End If

                    If Not decfldProductProductionTargetQTY.HasValue Then
                        cmSql.Parameters.Add("@fldProductProductionTargetQTY", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmSql.Parameters.Add("@fldProductProductionTargetQTY", SqlDbType.Money).Value = decfldProductProductionTargetQTY
                    End If

                    If Not decfldProductProductionTargetWGT.HasValue Then
                        cmSql.Parameters.Add("@fldProductProductionTargetWGT", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmSql.Parameters.Add("@fldProductProductionTargetWGT", SqlDbType.Money).Value = decfldProductProductionTargetWGT
                    End If

                    If Not decfldProductProductionPicked.HasValue Then
                        cmSql.Parameters.Add("@fldProductProductionPicked", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmSql.Parameters.Add("@fldProductProductionPicked", SqlDbType.Money).Value = decfldProductProductionPicked
                    End If

                    ' The configuration code is the one integer column, so it is sent as
                    ' SqlDbType.Int; the same no-value-to-DBNull rule applies as for the Money
                    ' columns.
                    If Not intfldProductProductionConfigCode.HasValue Then
                        cmSql.Parameters.Add("@fldProductProductionConfigCode", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        cmSql.Parameters.Add("@fldProductProductionConfigCode", SqlDbType.Int).Value = intfldProductProductionConfigCode
                    End If

                    ' The affected-row count this returns is discarded.
                    cmSql.ExecuteNonQuery()
                End Using

                ' Closing here hands the connection back (to the pool when pooling is on) before
                ' the block ends; the Dispose at End Using would close it anyway.
                cnSql.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException

            ' A thread abort is rethrown untouched so it keeps its own type instead of being
            ' turned into an ApplicationException like every other failure below.
            Throw

        Catch e As Exception

            ' Every other failure, including timeouts, SQL errors and connection errors, surfaces
            ' as an ApplicationException whose message starts with the method and table name and
            ' whose InnerException keeps the original, for callers that need the SQL error
            ' details.
            Throw New ApplicationException("clsDbProductProduction.Update: Error updating record in table ""ProductProduction"": " & _
                e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' Same fixed statement as the argument overload, but every value comes straight from the row
    ''' object through the class's field-name constants, so no HasValue test is made here: whatever
    ''' the row returns, DBNull included, is sent as the parameter value. The key columns are read
    ''' from the same row, so the row's key values decide which table row is overwritten.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal drRow As clsDbProductProduction.clsDrProductProduction)

        Const strSqlUpdate As String = _
            "UPDATE [ProductProduction]" & _
            " SET" & _
                " [fldProductProductionPackedQTY] = @fldProductProductionPackedQTY" & _
                ", [fldProductProductionPackedWeight] = @fldProductProductionPackedWeight" & _
                ", [fldProductProductionPackets] = @fldProductProductionPackets" & _
                ", [fldProductProductionTargetQTY] = @fldProductProductionTargetQTY" & _
                ", [fldProductProductionTargetWGT] = @fldProductProductionTargetWGT" & _
                ", [fldProductProductionPicked] = @fldProductProductionPicked" & _
                ", [fldProductProductionConfigCode] = @fldProductProductionConfigCode" & _
            " WHERE" & _
                " [fldProductCode] = @fldProductCode" & _
                " AND [fldProductProductionMachine] = @fldProductProductionMachine"

        Try
            Using cnSql As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()

                Using cmSql As New SqlClient.SqlCommand(strSqlUpdate, cnSql)
                    cmSql.CommandTimeout = 30

                    ' The row's product code and machine fill the WHERE clause only; this
                    ' statement never writes them back.
                    cmSql.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)

                    cmSql.Parameters.Add("@fldProductProductionMachine", SqlDbType.VarChar).Value = drRow(FieldNamefldProductProductionMachine)

                    ' A row value that cannot be converted to money fails when the command
                    ' executes and is wrapped by the catch below.
                    cmSql.Parameters.Add("@fldProductProductionPackedQTY", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPackedQTY)

                    cmSql.Parameters.Add("@fldProductProductionPackedWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPackedWeight)

                    cmSql.Parameters.Add("@fldProductProductionPackets", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPackets)

                    cmSql.Parameters.Add("@fldProductProductionTargetQTY", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionTargetQTY)

                    cmSql.Parameters.Add("@fldProductProductionTargetWGT", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionTargetWGT)

                    cmSql.Parameters.Add("@fldProductProductionPicked", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPicked)

                    ' The configuration code is typed Int to match its integer column, unlike the
                    ' six Money columns above.
                    cmSql.Parameters.Add("@fldProductProductionConfigCode", SqlDbType.Int).Value = drRow(FieldNamefldProductProductionConfigCode)

                    cmSql.ExecuteNonQuery()
                End Using

                cnSql.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException

            Throw

        Catch e As Exception

            Throw New ApplicationException("clsDbProductProduction.Update: Error updating record in table ""ProductProduction"": " & _
                e.Message, e)
        End Try
    End Sub

    Friend Overloads Shared Sub Update( _
        ByVal strfldProductCode As String, _
        ByVal strfldProductProductionMachine As String, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' The statement is assembled from this fixed head, the generated SET list and the fixed
        ' WHERE tail below; the spaces at the ends of the pieces keep the words apart.
        Const strSqlUpdateStart As String = "UPDATE [ProductProduction] SET "

        Dim strSqlUpdateColumns As String
        Dim strSqlUpdate As String

        Const strSqlUpdateEnd As String = _
            " WHERE" & _
                " [fldProductCode] = @fldProductCode" & _
                " AND [fldProductProductionMachine] = @fldProductProductionMachine"

        ' Collects one "[column] = @parameter" clause per supplied parameter, in the order the
        ' parameters were given.
        Dim aryColumnClauses As New System.Collections.Generic.List(Of String)

        Try
            ' Names are checked before any connection is opened, so a bad name fails without
            ' touching the database; the Throw statements sit inside the Try, so their
            ' ApplicationException is wrapped once more by the catch below, with the specific text
            ' kept in the outer message and as InnerException.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' This test exists to give a more specific message; the pattern below would reject
                ' a missing "@" as well.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' Parameter names are placed into the SQL text as column names, so only "@"
                ' followed by word characters (letters, digits, underscore) is accepted;
                ' "@fldProductProductionPicked" passes, while "@fld Picked" or "@fld-Picked" is
                ' refused before any SQL is built.
                If Not System.Text.RegularExpressions.Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException( _
                        "Parameter name is not a valid column name. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' Example: "@fldProductProductionPackets" yields "[fldProductProductionPackets] =
                ' @fldProductProductionPackets"; the check above allows no "]" in the name, so the
                ' brackets always enclose the whole column name.
                aryColumnClauses.Add("[" & spParam.ParameterName.TrimStart( _
                    New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Two parameters named @a and @b give "[a] = @a, [b] = @b". With no parameters this
            ' string is empty, the statement reads "SET  WHERE", and the server rejects it when
            ' the command runs, which then surfaces wrapped.
            strSqlUpdateColumns = String.Join(", ", aryColumnClauses.ToArray())

            strSqlUpdate = strSqlUpdateStart & strSqlUpdateColumns & strSqlUpdateEnd

            ' The connection is opened only after the SQL text is complete and every name has
            ' passed the checks.
            Using cnSql As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSql.Open()

                Using cmSql As New SqlClient.SqlCommand(strSqlUpdate, cnSql)
                    cmSql.CommandTimeout = 30

                    ' The two key parameters are always added by this method, so callers pass the
                    ' key as the two string arguments rather than in aspParams.
                    cmSql.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    cmSql.Parameters.Add("@fldProductProductionMachine", SqlDbType.VarChar).Value = strfldProductProductionMachine

                    ' The caller's own parameter objects go into this command's collection, so
                    ' none may already belong to another command's collection, or SqlClient throws
                    ' on this call.
                    cmSql.Parameters.AddRange(aspParams)

                    cmSql.ExecuteNonQuery()
                End Using

                cnSql.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException

            Throw

        Catch e As Exception

            Throw New ApplicationException("clsDbProductProduction.Update: Error updating record in table ""ProductProduction"": " & _
                e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Same fixed seven-column update as the first overload, on a connection the caller owns: it
    ''' must already be open, it is neither opened nor closed here, and since no transaction is
    ''' attached the call fails while that connection has a pending local transaction, because
    ''' SqlClient then requires the command to carry it; use the transaction overload in that case.
    ''' </summary>
    Friend Overloads Shared Sub Update( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal strfldProductCode As String, _
        ByVal strfldProductProductionMachine As String, _
        ByVal decfldProductProductionPackedQTY As System.Nullable(Of Decimal), _
        ByVal decfldProductProductionPackedWeight As System.Nullable(Of Decimal), _
        ByVal decfldProductProductionPackets As System.Nullable(Of Decimal), _
        ByVal decfldProductProductionTargetQTY As System.Nullable(Of Decimal), _
        ByVal decfldProductProductionTargetWGT As System.Nullable(Of Decimal), _
        ByVal decfldProductProductionPicked As System.Nullable(Of Decimal), _
        ByVal intfldProductProductionConfigCode As System.Nullable(Of Integer))

        Const strSqlUpdate As String = _
            "UPDATE [ProductProduction]" & _
            " SET" & _
                " [fldProductProductionPackedQTY] = @fldProductProductionPackedQTY" & _
                ", [fldProductProductionPackedWeight] = @fldProductProductionPackedWeight" & _
                ", [fldProductProductionPackets] = @fldProductProductionPackets" & _
                ", [fldProductProductionTargetQTY] = @fldProductProductionTargetQTY" & _
                ", [fldProductProductionTargetWGT] = @fldProductProductionTargetWGT" & _
                ", [fldProductProductionPicked] = @fldProductProductionPicked" & _
                ", [fldProductProductionConfigCode] = @fldProductProductionConfigCode" & _
            " WHERE" & _
                " [fldProductCode] = @fldProductCode" & _
                " AND [fldProductProductionMachine] = @fldProductProductionMachine"

        Try
            ' Only the command is disposed at the end; the caller's connection stays open for
            ' further work.
            Using cmSql As New SqlClient.SqlCommand(strSqlUpdate, scConnection)
                cmSql.CommandTimeout = 30

                cmSql.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmSql.Parameters.Add("@fldProductProductionMachine", SqlDbType.VarChar).Value = strfldProductProductionMachine

                If Not decfldProductProductionPackedQTY.HasValue Then
                    cmSql.Parameters.Add("@fldProductProductionPackedQTY", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmSql.Parameters.Add("@fldProductProductionPackedQTY", SqlDbType.Money).Value = decfldProductProductionPackedQTY
                End If

                If Not decfldProductProductionPackedWeight.HasValue Then
                    cmSql.Parameters.Add("@fldProductProductionPackedWeight", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmSql.Parameters.Add("@fldProductProductionPackedWeight", SqlDbType.Money).Value = decfldProductProductionPackedWeight
                End If

                If Not decfldProductProductionPackets.HasValue Then
                    cmSql.Parameters.Add("@fldProductProductionPackets", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmSql.Parameters.Add("@fldProductProductionPackets", SqlDbType.Money).Value = decfldProductProductionPackets
                End If

                If Not decfldProductProductionTargetQTY.HasValue Then
                    cmSql.Parameters.Add("@fldProductProductionTargetQTY", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmSql.Parameters.Add("@fldProductProductionTargetQTY", SqlDbType.Money).Value = decfldProductProductionTargetQTY
                End If

                If Not decfldProductProductionTargetWGT.HasValue Then
                    cmSql.Parameters.Add("@fldProductProductionTargetWGT", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmSql.Parameters.Add("@fldProductProductionTargetWGT", SqlDbType.Money).Value = decfldProductProductionTargetWGT
                End If

                If Not decfldProductProductionPicked.HasValue Then
                    cmSql.Parameters.Add("@fldProductProductionPicked", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmSql.Parameters.Add("@fldProductProductionPicked", SqlDbType.Money).Value = decfldProductProductionPicked
                End If

                If Not intfldProductProductionConfigCode.HasValue Then
                    cmSql.Parameters.Add("@fldProductProductionConfigCode", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmSql.Parameters.Add("@fldProductProductionConfigCode", SqlDbType.Int).Value = intfldProductProductionConfigCode
                End If

                ' On a closed connection SqlClient throws InvalidOperationException here, which
                ' the catch wraps like any other failure.
                cmSql.ExecuteNonQuery()
            End Using

        Catch e As System.Threading.ThreadAbortException

            Throw

        Catch e As Exception

            Throw New ApplicationException("clsDbProductProduction.Update: Error updating record in table ""ProductProduction"": " & _
                e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based update on the caller's open connection; values and key are read from the row
    ''' exactly as in the row overload that opens its own connection, and the connection remains the
    ''' caller's to close.
    ''' </summary>
    Friend Overloads Shared Sub Update( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal drRow As clsDbProductProduction.clsDrProductProduction)

        Const strSqlUpdate As String = _
            "UPDATE [ProductProduction]" & _
            " SET" & _
                " [fldProductProductionPackedQTY] = @fldProductProductionPackedQTY" & _
                ", [fldProductProductionPackedWeight] = @fldProductProductionPackedWeight" & _
                ", [fldProductProductionPackets] = @fldProductProductionPackets" & _
                ", [fldProductProductionTargetQTY] = @fldProductProductionTargetQTY" & _
                ", [fldProductProductionTargetWGT] = @fldProductProductionTargetWGT" & _
                ", [fldProductProductionPicked] = @fldProductProductionPicked" & _
                ", [fldProductProductionConfigCode] = @fldProductProductionConfigCode" & _
            " WHERE" & _
                " [fldProductCode] = @fldProductCode" & _
                " AND [fldProductProductionMachine] = @fldProductProductionMachine"

        Try
            Using cmSql As New SqlClient.SqlCommand(strSqlUpdate, scConnection)
                cmSql.CommandTimeout = 30

                cmSql.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                cmSql.Parameters.Add("@fldProductProductionMachine", SqlDbType.VarChar).Value = drRow(FieldNamefldProductProductionMachine)
                ' Each row value is passed through as it is, so a DBNull in the row writes NULL to
                ' that column.
                cmSql.Parameters.Add("@fldProductProductionPackedQTY", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPackedQTY)
                cmSql.Parameters.Add("@fldProductProductionPackedWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPackedWeight)
                cmSql.Parameters.Add("@fldProductProductionPackets", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPackets)
                cmSql.Parameters.Add("@fldProductProductionTargetQTY", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionTargetQTY)
                cmSql.Parameters.Add("@fldProductProductionTargetWGT", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionTargetWGT)
                cmSql.Parameters.Add("@fldProductProductionPicked", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPicked)
                cmSql.Parameters.Add("@fldProductProductionConfigCode", SqlDbType.Int).Value = drRow(FieldNamefldProductProductionConfigCode)

                cmSql.ExecuteNonQuery()
            End Using

        Catch e As System.Threading.ThreadAbortException

            Throw

        Catch e As Exception

            Throw New ApplicationException("clsDbProductProduction.Update: Error updating record in table ""ProductProduction"": " & _
                e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Partial-column update on the caller's open connection, building the SET list from parameter
    ''' names exactly as the self-connecting version does; the connection is first used when the
    ''' command executes, after the names are checked and the SQL is built.
    ''' </summary>
    Friend Overloads Shared Sub Update( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal strfldProductCode As String, _
        ByVal strfldProductProductionMachine As String, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Const strSqlUpdateStart As String = "UPDATE [ProductProduction] SET "

        Dim strSqlUpdateColumns As String
        Dim strSqlUpdate As String

        Const strSqlUpdateEnd As String = _
            " WHERE" & _
                " [fldProductCode] = @fldProductCode" & _
                " AND [fldProductProductionMachine] = @fldProductProductionMachine"

        Dim aryColumnClauses As New System.Collections.Generic.List(Of String)

        Try
            ' Same name checks as the self-connecting version; a failure here is wrapped again by
            ' the catch, so the caller sees the method-and-table prefix followed by the specific
            ' text.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                If Not System.Text.RegularExpressions.Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException( _
                        "Parameter name is not a valid column name. Parameter: " & _
                        spParam.ParameterName)
                End If

                aryColumnClauses.Add("[" & spParam.ParameterName.TrimStart( _
                    New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            strSqlUpdateColumns = String.Join(", ", aryColumnClauses.ToArray())

            strSqlUpdate = strSqlUpdateStart & strSqlUpdateColumns & strSqlUpdateEnd

            ' The command runs on the caller's connection with no transaction, so the same
            ' open-connection and no-pending-transaction conditions apply as for the other
            ' caller-connection overloads.
            Using cmSql As New SqlClient.SqlCommand(strSqlUpdate, scConnection)
                cmSql.CommandTimeout = 30

                cmSql.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmSql.Parameters.Add("@fldProductProductionMachine", SqlDbType.VarChar).Value = strfldProductProductionMachine

                ' As in the self-connecting version, the caller's parameter objects join this
                ' command's collection and must not belong to another one.
                cmSql.Parameters.AddRange(aspParams)

                cmSql.ExecuteNonQuery()
            End Using

        Catch e As System.Threading.ThreadAbortException

            Throw

        Catch e As Exception

            Throw New ApplicationException("clsDbProductProduction.Update: Error updating record in table ""ProductProduction"": " & _
                e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Fixed seven-column update enlisted in the caller's transaction: the transaction must belong
    ''' to scConnection, and commit or rollback is left to the caller, never done here. As in the
    ''' other argument overloads, an argument without a value sets its column to NULL.
    ''' </summary>
    Friend Overloads Shared Sub Update( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal strfldProductCode As String, _
        ByVal strfldProductProductionMachine As String, _
        ByVal decfldProductProductionPackedQTY As System.Nullable(Of Decimal), _
        ByVal decfldProductProductionPackedWeight As System.Nullable(Of Decimal), _
        ByVal decfldProductProductionPackets As System.Nullable(Of Decimal), _
        ByVal decfldProductProductionTargetQTY As System.Nullable(Of Decimal), _
        ByVal decfldProductProductionTargetWGT As System.Nullable(Of Decimal), _
        ByVal decfldProductProductionPicked As System.Nullable(Of Decimal), _
        ByVal intfldProductProductionConfigCode As System.Nullable(Of Integer))

        Const strSqlUpdate As String = _
            "UPDATE [ProductProduction]" & _
            " SET" & _
                " [fldProductProductionPackedQTY] = @fldProductProductionPackedQTY" & _
                ", [fldProductProductionPackedWeight] = @fldProductProductionPackedWeight" & _
                ", [fldProductProductionPackets] = @fldProductProductionPackets" & _
                ", [fldProductProductionTargetQTY] = @fldProductProductionTargetQTY" & _
                ", [fldProductProductionTargetWGT] = @fldProductProductionTargetWGT" & _
                ", [fldProductProductionPicked] = @fldProductProductionPicked" & _
                ", [fldProductProductionConfigCode] = @fldProductProductionConfigCode" & _
            " WHERE" & _
                " [fldProductCode] = @fldProductCode" & _
                " AND [fldProductProductionMachine] = @fldProductProductionMachine"

        Try
            ' Passing the transaction to the command is what lets it run while the connection has
            ' a pending local transaction; a transaction from another connection makes SqlClient
            ' refuse the command.
            Using cmSql As New SqlClient.SqlCommand(strSqlUpdate, scConnection, stTransaction)
                cmSql.CommandTimeout = 30

                cmSql.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmSql.Parameters.Add("@fldProductProductionMachine", SqlDbType.VarChar).Value = strfldProductProductionMachine

                ' No value becomes DBNull.Value, so the column is set to NULL, not left as it was.
                If Not decfldProductProductionPackedQTY.HasValue Then
                    cmSql.Parameters.Add("@fldProductProductionPackedQTY", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmSql.Parameters.Add("@fldProductProductionPackedQTY", SqlDbType.Money).Value = decfldProductProductionPackedQTY
                End If

                If Not decfldProductProductionPackedWeight.HasValue Then
                    cmSql.Parameters.Add("@fldProductProductionPackedWeight", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmSql.Parameters.Add("@fldProductProductionPackedWeight", SqlDbType.Money).Value = decfldProductProductionPackedWeight
                End If

                If Not decfldProductProductionPackets.HasValue Then
                    cmSql.Parameters.Add("@fldProductProductionPackets", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmSql.Parameters.Add("@fldProductProductionPackets", SqlDbType.Money).Value = decfldProductProductionPackets
                End If

                If Not decfldProductProductionTargetQTY.HasValue Then
                    cmSql.Parameters.Add("@fldProductProductionTargetQTY", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmSql.Parameters.Add("@fldProductProductionTargetQTY", SqlDbType.Money).Value = decfldProductProductionTargetQTY
                End If

                If Not decfldProductProductionTargetWGT.HasValue Then
                    cmSql.Parameters.Add("@fldProductProductionTargetWGT", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmSql.Parameters.Add("@fldProductProductionTargetWGT", SqlDbType.Money).Value = decfldProductProductionTargetWGT
                End If

                If Not decfldProductProductionPicked.HasValue Then
                    cmSql.Parameters.Add("@fldProductProductionPicked", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmSql.Parameters.Add("@fldProductProductionPicked", SqlDbType.Money).Value = decfldProductProductionPicked
                End If

                If Not intfldProductProductionConfigCode.HasValue Then
                    cmSql.Parameters.Add("@fldProductProductionConfigCode", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmSql.Parameters.Add("@fldProductProductionConfigCode", SqlDbType.Int).Value = intfldProductProductionConfigCode
                End If

                cmSql.ExecuteNonQuery()
            End Using

        Catch e As System.Threading.ThreadAbortException

            Throw

        Catch e As Exception

            Throw New ApplicationException("clsDbProductProduction.Update: Error updating record in table ""ProductProduction"": " & _
                e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based update inside the caller's transaction, reading values and key from the row as the
    ''' other row overloads do; commit, rollback and closing stay with the caller.
    ''' </summary>
    Friend Overloads Shared Sub Update( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal drRow As clsDbProductProduction.clsDrProductProduction)

        Const strSqlUpdate As String = _
            "UPDATE [ProductProduction]" & _
            " SET" & _
                " [fldProductProductionPackedQTY] = @fldProductProductionPackedQTY" & _
                ", [fldProductProductionPackedWeight] = @fldProductProductionPackedWeight" & _
                ", [fldProductProductionPackets] = @fldProductProductionPackets" & _
                ", [fldProductProductionTargetQTY] = @fldProductProductionTargetQTY" & _
                ", [fldProductProductionTargetWGT] = @fldProductProductionTargetWGT" & _
                ", [fldProductProductionPicked] = @fldProductProductionPicked" & _
                ", [fldProductProductionConfigCode] = @fldProductProductionConfigCode" & _
            " WHERE" & _
                " [fldProductCode] = @fldProductCode" & _
                " AND [fldProductProductionMachine] = @fldProductProductionMachine"

        Try
            ' The command joins stTransaction, so if the caller later rolls back, this update is
            ' undone together with the rest of that transaction's work.
            Using cmSql As New SqlClient.SqlCommand(strSqlUpdate, scConnection, stTransaction)
                cmSql.CommandTimeout = 30

                cmSql.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                cmSql.Parameters.Add("@fldProductProductionMachine", SqlDbType.VarChar).Value = drRow(FieldNamefldProductProductionMachine)
                cmSql.Parameters.Add("@fldProductProductionPackedQTY", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPackedQTY)
                cmSql.Parameters.Add("@fldProductProductionPackedWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPackedWeight)
                cmSql.Parameters.Add("@fldProductProductionPackets", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPackets)
                cmSql.Parameters.Add("@fldProductProductionTargetQTY", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionTargetQTY)
                cmSql.Parameters.Add("@fldProductProductionTargetWGT", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionTargetWGT)
                cmSql.Parameters.Add("@fldProductProductionPicked", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPicked)
                cmSql.Parameters.Add("@fldProductProductionConfigCode", SqlDbType.Int).Value = drRow(FieldNamefldProductProductionConfigCode)

                ' Nothing is returned and the affected-row count is dropped, so a row key with no
                ' match in the table is not reported.
                cmSql.ExecuteNonQuery()
            End Using

        Catch e As System.Threading.ThreadAbortException

            Throw

        Catch e As Exception

            ' A wrapped failure leaves stTransaction as it is; the caller decides whether to roll
            ' it back.
            Throw New ApplicationException("clsDbProductProduction.Update: Error updating record in table ""ProductProduction"": " & _
                e.Message, e)
        End Try
    End Sub

#End Region  'Public Standard Methods

End Class
