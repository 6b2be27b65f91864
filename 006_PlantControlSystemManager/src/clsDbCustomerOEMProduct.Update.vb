' Updates rows of the CustomerOEMProduct table matched by fldCustomerOEMID and fldProductCode,
' through eight Shared Update overloads that vary along two axes. The first axis is where the new
' values come from: explicit arguments for every non-key column, a clsDrCustomerOEMProduct row
' read through the FieldName constants, or a caller-built list of SqlParameter objects that
' decides which columns change. The second is who owns the connection: one opened per call from
' Connection.PcsConnectionString, a caller's SqlConnection, or that connection plus a
' SqlTransaction; the parameter-list form has no transaction variant. Each overload binds the two
' key values, runs the UPDATE with ExecuteNonQuery and ignores the affected-row count, so a key
' that matches nothing changes nothing and raises no error. Every failure except
' ThreadAbortException comes back as an ApplicationException carrying the table name, with the
' original exception kept as InnerException.
Option Strict Off
Option Explicit On


Imports System.Data
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbCustomerOEMProduct

    ''' <summary>
    ''' Writes all nine non-key columns of the matching row from explicit arguments, on a connection
    ''' it opens and disposes itself, so the change commits on its own as soon as the statement
    ''' runs.
    ''' </summary>
    Friend Shared Overloads Sub Update( _
        ByVal lngfldCustomerOEMID As Int64, _
        ByVal strfldProductCode As String, _
        ByVal decfldCustomerOEMProductPrice As Decimal, _
        ByVal intfldCustomerOEMProductITemsPack As Int32, _
        ByVal blnfldCustomerOEMProductLabel1 As Boolean, _
        ByVal strfldCustomerOEMProductLabel1Name As String, _
        ByVal blnfldCustomerOEMProductLabel2 As Boolean, _
        ByVal strfldCustomerOEMProductLabel2Name As String, _
        ByVal blnfldCustomerOEMProductLabel3 As Boolean, _
        ByVal strfldCustomerOEMProductLabel3Name As String, _
        ByVal strfldCustomerOEMProductAltDescription As String)
        Dim strSQL As String

        Try

            ' The key columns appear only in the WHERE clause, so this statement can never change
            ' which row a record is filed under. A pair that matches no row updates zero rows
            ' silently, and a pair that matches several updates them all.
            strSQL = _
                "UPDATE [CustomerOEMProduct] SET " & _
                    "[fldCustomerOEMProductPrice] = @fldCustomerOEMProductPrice, " & _
                    "[fldCustomerOEMProductITemsPack] = @fldCustomerOEMProductITemsPack, " & _
                    "[fldCustomerOEMProductLabel1] = @fldCustomerOEMProductLabel1, " & _
                    "[fldCustomerOEMProductLabel1Name] = @fldCustomerOEMProductLabel1Name, " & _
                    "[fldCustomerOEMProductLabel2] = @fldCustomerOEMProductLabel2, " & _
                    "[fldCustomerOEMProductLabel2Name] = @fldCustomerOEMProductLabel2Name, " & _
                    "[fldCustomerOEMProductLabel3] = @fldCustomerOEMProductLabel3, " & _
                    "[fldCustomerOEMProductLabel3Name] = @fldCustomerOEMProductLabel3Name, " & _
                    "[fldCustomerOEMProductAltDescription] = @fldCustomerOEMProductAltDescription " & _
                "WHERE " & _
                    "[fldCustomerOEMID] = @fldCustomerOEMID AND " & _
                    "[fldProductCode] = @fldProductCode"

            ' Opening a fresh connection per call keeps this overload independent of any caller
            ' state. Use the connection overloads when several writes must share a connection or
            ' transaction.
            Using cnn As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnn.Open()

                Using cmd As SqlCommand = New SqlCommand(strSQL, cnn)
                    ' The statement gets 30 seconds; a timeout surfaces as a SqlException, which
                    ' the generic Catch below wraps like any other failure.
                    cmd.CommandTimeout = 30

                    ' The parameter names here must match the @ names in strSQL exactly, because
                    ' SqlClient binds by name, not by position.
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMID", SqlDbType.BigInt).Value = lngfldCustomerOEMID
                    cmd.Parameters.Add( _
                        "@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode

                    ' No size, precision or scale is given for the VarChar and Decimal parameters,
                    ' so SqlClient infers them from each value, for example precision and scale
                    ' from the Decimal passed in.
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductPrice", SqlDbType.Decimal).Value = decfldCustomerOEMProductPrice
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductITemsPack", SqlDbType.Int).Value = intfldCustomerOEMProductITemsPack
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductLabel1", SqlDbType.Bit).Value = blnfldCustomerOEMProductLabel1
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductLabel1Name", SqlDbType.VarChar).Value = strfldCustomerOEMProductLabel1Name
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductLabel2", SqlDbType.Bit).Value = blnfldCustomerOEMProductLabel2
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductLabel2Name", SqlDbType.VarChar).Value = strfldCustomerOEMProductLabel2Name
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductLabel3", SqlDbType.Bit).Value = blnfldCustomerOEMProductLabel3
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductLabel3Name", SqlDbType.VarChar).Value = strfldCustomerOEMProductLabel3Name

                    ' Only the alternate description maps Nothing to DBNull.Value, which stores
                    ' SQL NULL in that column; the three label name strings are bound exactly as
                    ' passed.
                    If strfldCustomerOEMProductAltDescription Is Nothing Then
                        cmd.Parameters.Add( _
                            "@fldCustomerOEMProductAltDescription", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add( _
                            "@fldCustomerOEMProductAltDescription", SqlDbType.VarChar).Value = strfldCustomerOEMProductAltDescription
                    End If

                    ' The row count that ExecuteNonQuery returns is discarded, so callers cannot
                    ' tell an update from a miss.
                    cmd.ExecuteNonQuery()
                End Using

                ' This explicit Close runs only on the success path; when the command throws, the
                ' enclosing Using still disposes and closes the connection.
                cnn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrowing with a bare Throw keeps the abort's original type and stack instead of
            ' wrapping it into the ApplicationException below.
            Throw
        Catch ex As Exception
            ' The wrapper prefixes the method and table name to the inner message and keeps the
            ' original exception as InnerException, so SQL error numbers stay reachable for
            ' callers that inspect them.
            Throw _
                New ApplicationException( _
                    "clsDbCustomerOEMProduct.Update: " & _
                    "Error updating record in table ""CustomerOEMProduct"": " & _
                    ex.Message, _
                    ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the same nine columns as the explicit-argument overload, but takes every value,
    ''' including the two key values, from the given row, on a connection of its own.
    ''' </summary>
    Friend Shared Overloads Sub Update(ByVal drRow As clsDbCustomerOEMProduct.clsDrCustomerOEMProduct)
        Dim strSQL As String

        Try

            strSQL = _
                "UPDATE [CustomerOEMProduct] SET " & _
                    "[fldCustomerOEMProductPrice] = @fldCustomerOEMProductPrice, " & _
                    "[fldCustomerOEMProductITemsPack] = @fldCustomerOEMProductITemsPack, " & _
                    "[fldCustomerOEMProductLabel1] = @fldCustomerOEMProductLabel1, " & _
                    "[fldCustomerOEMProductLabel1Name] = @fldCustomerOEMProductLabel1Name, " & _
                    "[fldCustomerOEMProductLabel2] = @fldCustomerOEMProductLabel2, " & _
                    "[fldCustomerOEMProductLabel2Name] = @fldCustomerOEMProductLabel2Name, " & _
                    "[fldCustomerOEMProductLabel3] = @fldCustomerOEMProductLabel3, " & _
                    "[fldCustomerOEMProductLabel3Name] = @fldCustomerOEMProductLabel3Name, " & _
                    "[fldCustomerOEMProductAltDescription] = @fldCustomerOEMProductAltDescription " & _
                "WHERE " & _
                    "[fldCustomerOEMID] = @fldCustomerOEMID AND " & _
                    "[fldProductCode] = @fldProductCode"

            Using cnn As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnn.Open()

                Using cmd As SqlCommand = New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30

                    ' Values are read from drRow with the class's FieldName constants and bound
                    ' unchanged. A key value that differs from the stored one makes the WHERE
                    ' clause miss instead of renaming the record, and nothing here changes the row
                    ' object itself.
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldCustomerOEMID)
                    cmd.Parameters.Add( _
                        "@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)

                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductPrice", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldCustomerOEMProductPrice)
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductITemsPack", SqlDbType.Int).Value = drRow.Item(FieldNamefldCustomerOEMProductITemsPack)
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductLabel1", SqlDbType.Bit).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel1)
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductLabel1Name", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel1Name)
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductLabel2", SqlDbType.Bit).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel2)
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductLabel2Name", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel2Name)
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductLabel3", SqlDbType.Bit).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel3)
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductLabel3Name", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel3Name)
                    ' Unlike the explicit overload there is no Nothing check here, so a null
                    ' column must already arrive from the row as DBNull.Value to be written as SQL
                    ' NULL.
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductAltDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductAltDescription)

                    ' A zero-row result is not detected here either.
                    cmd.ExecuteNonQuery()
                End Using

                ' Success-path close only; the Using still cleans up after an exception.
                cnn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Any failure, including a bad value read from the row, is reported with the same
            ' table-level message as the other overloads.
            Throw _
                New ApplicationException( _
                    "clsDbCustomerOEMProduct.Update: " & _
                    "Error updating record in table ""CustomerOEMProduct"": " & _
                    ex.Message, _
                    ex)
        End Try
    End Sub

    ''' <summary>
    ''' Changes only the columns named by the supplied parameters, leaving every other column of the
    ''' row as it is, on a connection opened for this call.
    ''' </summary>
    Friend Shared Overloads Sub Update( _
       ByVal lngfldCustomerOEMID As Int64, _
       ByVal strfldProductCode As String, _
       ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        ' Collects one "[column] = @column" fragment per supplied parameter, in the order given;
        ' these become the SET clause.
        Dim asUpdateSets As New List(Of String)

        Try

            ' Each parameter name is also used as the column name. For example,
            ' @fldCustomerOEMProductPrice yields the fragment "[fldCustomerOEMProductPrice] =
            ' @fldCustomerOEMProductPrice", so names must match table columns exactly apart from
            ' the leading @.
            For Each spParam As SqlParameter In aspParams
                ' A name without its leading @ is rejected before any SQL is built. This
                ' ApplicationException is caught by the generic Catch below and wrapped again, so
                ' its text ends up after the table-level prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw _
                        New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                Else
                    asUpdateSets.Add( _
                        "[" & spParam.ParameterName.TrimStart("@"c) & "] = " & _
                            spParam.ParameterName)
                End If
            Next

            ' With the price and items-pack parameters supplied, the statement reads "UPDATE
            ' [CustomerOEMProduct] SET [fldCustomerOEMProductPrice] = @fldCustomerOEMProductPrice,
            ' [fldCustomerOEMProductITemsPack] = @fldCustomerOEMProductITemsPack WHERE ...". With
            ' an empty array nothing follows SET, so the server rejects the statement and the
            ' error arrives wrapped.
            strSQL = _
                "UPDATE [CustomerOEMProduct] SET " & String.Join(", ", asUpdateSets.ToArray) & " " & _
                "WHERE " & _
                "[fldCustomerOEMID] = @fldCustomerOEMID AND " & _
                "[fldProductCode] = @fldProductCode"

            Using cnn As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnn.Open()

                Using cmd As SqlCommand = New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30

                    ' The key parameters are added here, separately from aspParams, because the
                    ' SET clause never names the key columns; they only locate the row.
                    cmd.Parameters.Add( _
                    "@fldCustomerOEMID", SqlDbType.BigInt).Value = lngfldCustomerOEMID
                    cmd.Parameters.Add( _
                        "@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode

                    ' The caller's parameter objects are attached as they are, so their SqlDbType,
                    ' size and Value are whatever the caller set, and the column values are bound
                    ' from them.
                    cmd.Parameters.AddRange(aspParams)

                    cmd.ExecuteNonQuery()
                End Using

                ' Success-path close; disposal by the Using covers the failure path.
                cnn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw _
                New ApplicationException( _
                    "clsDbCustomerOEMProduct.Update: " & _
                    "Error updating record in table ""CustomerOEMProduct"": " & _
                    ex.Message, _
                    ex)
        End Try
    End Sub


    ''' <summary>
    ''' Writes all nine non-key columns from explicit arguments on the caller's SqlConnection, which
    ''' must already be open; it is neither opened nor closed here and stays open afterwards.
    ''' </summary>
    Friend Shared Overloads Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldCustomerOEMID As Int64, _
        ByVal strfldProductCode As String, _
        ByVal decfldCustomerOEMProductPrice As Decimal, _
        ByVal intfldCustomerOEMProductITemsPack As Int32, _
        ByVal blnfldCustomerOEMProductLabel1 As Boolean, _
        ByVal strfldCustomerOEMProductLabel1Name As String, _
        ByVal blnfldCustomerOEMProductLabel2 As Boolean, _
        ByVal strfldCustomerOEMProductLabel2Name As String, _
        ByVal blnfldCustomerOEMProductLabel3 As Boolean, _
        ByVal strfldCustomerOEMProductLabel3Name As String, _
        ByVal strfldCustomerOEMProductAltDescription As String)
        Dim strSQL As String

        Try

            strSQL = _
                "UPDATE [CustomerOEMProduct] SET " & _
                    "[fldCustomerOEMProductPrice] = @fldCustomerOEMProductPrice, " & _
                    "[fldCustomerOEMProductITemsPack] = @fldCustomerOEMProductITemsPack, " & _
                    "[fldCustomerOEMProductLabel1] = @fldCustomerOEMProductLabel1, " & _
                    "[fldCustomerOEMProductLabel1Name] = @fldCustomerOEMProductLabel1Name, " & _
                    "[fldCustomerOEMProductLabel2] = @fldCustomerOEMProductLabel2, " & _
                    "[fldCustomerOEMProductLabel2Name] = @fldCustomerOEMProductLabel2Name, " & _
                    "[fldCustomerOEMProductLabel3] = @fldCustomerOEMProductLabel3, " & _
                    "[fldCustomerOEMProductLabel3Name] = @fldCustomerOEMProductLabel3Name, " & _
                    "[fldCustomerOEMProductAltDescription] = @fldCustomerOEMProductAltDescription " & _
                "WHERE " & _
                    "[fldCustomerOEMID] = @fldCustomerOEMID AND " & _
                    "[fldProductCode] = @fldProductCode"

            ' The command uses the caller's connection without a transaction. If the caller has
            ' begun a local transaction on this connection, SqlClient refuses to run a command
            ' without it, so the transaction overloads must be used instead.
            Using cmd As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 30

                cmd.Parameters.Add( _
                    "@fldCustomerOEMID", SqlDbType.BigInt).Value = lngfldCustomerOEMID
                cmd.Parameters.Add( _
                    "@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode

                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductPrice", SqlDbType.Decimal).Value = decfldCustomerOEMProductPrice
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductITemsPack", SqlDbType.Int).Value = intfldCustomerOEMProductITemsPack
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel1", SqlDbType.Bit).Value = blnfldCustomerOEMProductLabel1
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel1Name", SqlDbType.VarChar).Value = strfldCustomerOEMProductLabel1Name
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel2", SqlDbType.Bit).Value = blnfldCustomerOEMProductLabel2
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel2Name", SqlDbType.VarChar).Value = strfldCustomerOEMProductLabel2Name
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel3", SqlDbType.Bit).Value = blnfldCustomerOEMProductLabel3
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel3Name", SqlDbType.VarChar).Value = strfldCustomerOEMProductLabel3Name

                ' As in the self-connecting overload, Nothing becomes SQL NULL only for the
                ' alternate description.
                If strfldCustomerOEMProductAltDescription Is Nothing Then
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductAltDescription", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductAltDescription", SqlDbType.VarChar).Value = strfldCustomerOEMProductAltDescription
                End If

                ' Only the command is disposed when this Using ends; the connection's lifetime
                ' stays with the caller.
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The wrapped exception leaves the caller's connection open and usable for cleanup or
            ' further work.
            Throw _
                New ApplicationException( _
                    "clsDbCustomerOEMProduct.Update: " & _
                    "Error updating record in table ""CustomerOEMProduct"": " & _
                    ex.Message, _
                    ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-driven update of all nine non-key columns on the caller's open connection; the
    ''' connection is not opened, closed or disposed here.
    ''' </summary>
    Friend Shared Overloads Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal drRow As clsDbCustomerOEMProduct.clsDrCustomerOEMProduct)
        Dim strSQL As String

        Try

            strSQL = _
                "UPDATE [CustomerOEMProduct] SET " & _
                    "[fldCustomerOEMProductPrice] = @fldCustomerOEMProductPrice, " & _
                    "[fldCustomerOEMProductITemsPack] = @fldCustomerOEMProductITemsPack, " & _
                    "[fldCustomerOEMProductLabel1] = @fldCustomerOEMProductLabel1, " & _
                    "[fldCustomerOEMProductLabel1Name] = @fldCustomerOEMProductLabel1Name, " & _
                    "[fldCustomerOEMProductLabel2] = @fldCustomerOEMProductLabel2, " & _
                    "[fldCustomerOEMProductLabel2Name] = @fldCustomerOEMProductLabel2Name, " & _
                    "[fldCustomerOEMProductLabel3] = @fldCustomerOEMProductLabel3, " & _
                    "[fldCustomerOEMProductLabel3Name] = @fldCustomerOEMProductLabel3Name, " & _
                    "[fldCustomerOEMProductAltDescription] = @fldCustomerOEMProductAltDescription " & _
                "WHERE " & _
                    "[fldCustomerOEMID] = @fldCustomerOEMID AND " & _
                    "[fldProductCode] = @fldProductCode"

            Using cmd As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 30

                ' As in the other row overload, the key comes from the row, so the row must still
                ' hold the stored key values for the update to hit anything.
                cmd.Parameters.Add( _
                    "@fldCustomerOEMID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldCustomerOEMID)
                cmd.Parameters.Add( _
                    "@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)

                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductPrice", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldCustomerOEMProductPrice)
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductITemsPack", SqlDbType.Int).Value = drRow.Item(FieldNamefldCustomerOEMProductITemsPack)
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel1", SqlDbType.Bit).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel1)
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel1Name", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel1Name)
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel2", SqlDbType.Bit).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel2)
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel2Name", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel2Name)
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel3", SqlDbType.Bit).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel3)
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel3Name", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel3Name)
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductAltDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductAltDescription)

                ' A miss returns zero rows without error, and the count is not returned to the
                ' caller.
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw _
                New ApplicationException( _
                    "clsDbCustomerOEMProduct.Update: " & _
                    "Error updating record in table ""CustomerOEMProduct"": " & _
                    ex.Message, _
                    ex)
        End Try
    End Sub


    ''' <summary>
    ''' Partial-column update built from the caller's parameters, run on the caller's open
    ''' connection without a transaction.
    ''' </summary>
    Friend Shared Overloads Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldCustomerOEMID As Int64, _
        ByVal strfldProductCode As String, _
        ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim asUpdateSets As New List(Of String)

        Try

            ' Same name check and SET fragment building as the self-connecting parameter-list
            ' overload: "@col" becomes "[col] = @col", and a name lacking @ aborts before the
            ' connection is used.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw _
                        New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                Else
                    asUpdateSets.Add( _
                        "[" & spParam.ParameterName.TrimStart("@"c) & "] = " & _
                            spParam.ParameterName)
                End If
            Next

            ' An empty aspParams leaves nothing after SET, so the server rejects the statement and
            ' the error is wrapped below.
            strSQL = _
                "UPDATE [CustomerOEMProduct] SET " & String.Join(", ", asUpdateSets.ToArray) & " " & _
                "WHERE " & _
                "[fldCustomerOEMID] = @fldCustomerOEMID AND " & _
                "[fldProductCode] = @fldProductCode"

            Using cmd As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 30

                ' The key values are bound by name, outside the caller's list, and only the WHERE
                ' clause uses them.
                cmd.Parameters.Add( _
                "@fldCustomerOEMID", SqlDbType.BigInt).Value = lngfldCustomerOEMID
                cmd.Parameters.Add( _
                    "@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode

                ' The caller's SqlParameter objects are attached to this command unchanged.
                cmd.Parameters.AddRange(aspParams)

                ' The connection is left open for the caller after the update.
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw _
                New ApplicationException( _
                    "clsDbCustomerOEMProduct.Update: " & _
                    "Error updating record in table ""CustomerOEMProduct"": " & _
                    ex.Message, _
                    ex)
        End Try
    End Sub


    ''' <summary>
    ''' Writes all nine non-key columns from explicit arguments inside the caller's transaction on
    ''' the caller's open connection; committing or rolling back stays with the caller.
    ''' </summary>
    Friend Shared Overloads Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngfldCustomerOEMID As Int64, _
        ByVal strfldProductCode As String, _
        ByVal decfldCustomerOEMProductPrice As Decimal, _
        ByVal intfldCustomerOEMProductITemsPack As Int32, _
        ByVal blnfldCustomerOEMProductLabel1 As Boolean, _
        ByVal strfldCustomerOEMProductLabel1Name As String, _
        ByVal blnfldCustomerOEMProductLabel2 As Boolean, _
        ByVal strfldCustomerOEMProductLabel2Name As String, _
        ByVal blnfldCustomerOEMProductLabel3 As Boolean, _
        ByVal strfldCustomerOEMProductLabel3Name As String, _
        ByVal strfldCustomerOEMProductAltDescription As String)
        Dim strSQL As String

        Try

            strSQL = _
                "UPDATE [CustomerOEMProduct] SET " & _
                    "[fldCustomerOEMProductPrice] = @fldCustomerOEMProductPrice, " & _
                    "[fldCustomerOEMProductITemsPack] = @fldCustomerOEMProductITemsPack, " & _
                    "[fldCustomerOEMProductLabel1] = @fldCustomerOEMProductLabel1, " & _
                    "[fldCustomerOEMProductLabel1Name] = @fldCustomerOEMProductLabel1Name, " & _
                    "[fldCustomerOEMProductLabel2] = @fldCustomerOEMProductLabel2, " & _
                    "[fldCustomerOEMProductLabel2Name] = @fldCustomerOEMProductLabel2Name, " & _
                    "[fldCustomerOEMProductLabel3] = @fldCustomerOEMProductLabel3, " & _
                    "[fldCustomerOEMProductLabel3Name] = @fldCustomerOEMProductLabel3Name, " & _
                    "[fldCustomerOEMProductAltDescription] = @fldCustomerOEMProductAltDescription " & _
                "WHERE " & _
                    "[fldCustomerOEMID] = @fldCustomerOEMID AND " & _
                    "[fldProductCode] = @fldProductCode"

            ' Passing stTransaction enlists the command, so the update is visible to others only
            ' after the caller commits and is undone by a rollback. The transaction must belong to
            ' scConnection.
            Using cmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30

                cmd.Parameters.Add( _
                    "@fldCustomerOEMID", SqlDbType.BigInt).Value = lngfldCustomerOEMID
                cmd.Parameters.Add( _
                    "@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode

                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductPrice", SqlDbType.Decimal).Value = decfldCustomerOEMProductPrice
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductITemsPack", SqlDbType.Int).Value = intfldCustomerOEMProductITemsPack
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel1", SqlDbType.Bit).Value = blnfldCustomerOEMProductLabel1
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel1Name", SqlDbType.VarChar).Value = strfldCustomerOEMProductLabel1Name
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel2", SqlDbType.Bit).Value = blnfldCustomerOEMProductLabel2
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel2Name", SqlDbType.VarChar).Value = strfldCustomerOEMProductLabel2Name
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel3", SqlDbType.Bit).Value = blnfldCustomerOEMProductLabel3
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel3Name", SqlDbType.VarChar).Value = strfldCustomerOEMProductLabel3Name

                ' Nothing maps to SQL NULL only for the alternate description, as in the other
                ' explicit overloads.
                If strfldCustomerOEMProductAltDescription Is Nothing Then
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductAltDescription", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add( _
                        "@fldCustomerOEMProductAltDescription", SqlDbType.VarChar).Value = strfldCustomerOEMProductAltDescription
                End If

                ' Under the transaction the changed row stays locked until the caller commits or
                ' rolls back.
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' No rollback happens here; after this wrapped exception the caller decides whether to
            ' roll back the whole transaction.
            Throw _
                New ApplicationException( _
                    "clsDbCustomerOEMProduct.Update: " & _
                    "Error updating record in table ""CustomerOEMProduct"": " & _
                    ex.Message, _
                    ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-driven update of all nine non-key columns, enlisted in the caller's transaction on the
    ''' caller's open connection.
    ''' </summary>
    Friend Shared Overloads Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal drRow As clsDbCustomerOEMProduct.clsDrCustomerOEMProduct)
        Dim strSQL As String

        Try

            strSQL = _
                "UPDATE [CustomerOEMProduct] SET " & _
                    "[fldCustomerOEMProductPrice] = @fldCustomerOEMProductPrice, " & _
                    "[fldCustomerOEMProductITemsPack] = @fldCustomerOEMProductITemsPack, " & _
                    "[fldCustomerOEMProductLabel1] = @fldCustomerOEMProductLabel1, " & _
                    "[fldCustomerOEMProductLabel1Name] = @fldCustomerOEMProductLabel1Name, " & _
                    "[fldCustomerOEMProductLabel2] = @fldCustomerOEMProductLabel2, " & _
                    "[fldCustomerOEMProductLabel2Name] = @fldCustomerOEMProductLabel2Name, " & _
                    "[fldCustomerOEMProductLabel3] = @fldCustomerOEMProductLabel3, " & _
                    "[fldCustomerOEMProductLabel3Name] = @fldCustomerOEMProductLabel3Name, " & _
                    "[fldCustomerOEMProductAltDescription] = @fldCustomerOEMProductAltDescription " & _
                "WHERE " & _
                    "[fldCustomerOEMID] = @fldCustomerOEMID AND " & _
                    "[fldProductCode] = @fldProductCode"

            ' Enlisting lets several row updates commit or roll back together under the caller's
            ' control.
            Using cmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30

                ' Key and column values are read from the row by the FieldName constants and bound
                ' as they are, so DBNull in a column is written as SQL NULL.
                cmd.Parameters.Add( _
                    "@fldCustomerOEMID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldCustomerOEMID)
                cmd.Parameters.Add( _
                    "@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)

                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductPrice", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldCustomerOEMProductPrice)
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductITemsPack", SqlDbType.Int).Value = drRow.Item(FieldNamefldCustomerOEMProductITemsPack)
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel1", SqlDbType.Bit).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel1)
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel1Name", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel1Name)
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel2", SqlDbType.Bit).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel2)
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel2Name", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel2Name)
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel3", SqlDbType.Bit).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel3)
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductLabel3Name", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductLabel3Name)
                cmd.Parameters.Add( _
                    "@fldCustomerOEMProductAltDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldCustomerOEMProductAltDescription)

                ' As in every overload, zero matched rows is not an error and the count is
                ' dropped.
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The transaction is left open and unresolved after a failure; the wrapped exception
            ' carries the original as InnerException.
            Throw _
                New ApplicationException( _
                    "clsDbCustomerOEMProduct.Update: " & _
                    "Error updating record in table ""CustomerOEMProduct"": " & _
                    ex.Message, _
                    ex)
        End Try
    End Sub

End Class
