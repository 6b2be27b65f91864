' Inserts and updates rows of the SQL Server table Package through parameterized SQL, with
' overloads in three connection styles: open a private connection from
' Connection.PcsConnectionString, run on a connection the caller already opened, or run on that
' connection inside the caller's SqlTransaction. The typed overloads turn Nothing in the two
' Nullable arguments into DBNull.Value, while the clsDrPackage overloads read each value from the
' row by the column-name constants and pass it on unchanged. One pair of Update overloads builds
' its SET list from the names of caller-supplied SqlParameters. Every method rethrows
' ThreadAbortException untouched and wraps any other failure in an ApplicationException that keeps
' the original as its inner exception.
Option Explicit On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPackage

#Region "Field Name Constants"
    ''' <summary>
    ''' Each column has a name constant and a type constant, and the row overloads index drRow by
    ''' these names, so renaming a column means changing the constant and the SQL text together; the
    ''' parameter types in the SQL calls below are written as literals rather than taken from the
    ''' FieldType constants, so a type change must be made in both places.
    ''' </summary>
    Public Const FieldNamefldPackageCode As String = "fldPackageCode"
    Public Const FieldTypefldPackageCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldPackageDescription As String = "fldPackageDescription"
    Public Const FieldTypefldPackageDescription As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldPackageButtonSet As String = "fldPackageButtonSet"
    Public Const FieldTypefldPackageButtonSet As SqlDbType = SqlDbType.SmallInt
    Public Const FieldNamefldPackageActive As String = "fldPackageActive"
    Public Const FieldTypefldPackageActive As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldPackageTare As String = "fldPackageTare"
    ''' <summary>
    ''' Tare is sent as SqlDbType.Money from a Decimal; a value outside the money range or with more
    ''' precision than the column holds is rejected or rounded by SQL Server at execute time.
    ''' </summary>
    Public Const FieldTypefldPackageTare As SqlDbType = SqlDbType.Money
#End Region

#Region "Instance Methods - Insert"
    ''' <summary>
    ''' Self-contained insert: opens and disposes its own connection, so each call is its own unit
    ''' of work and cannot join a caller's transaction. Only the two Nullable arguments become NULL;
    ''' a Nothing code or description is passed as a plain null value, not DBNull.
    ''' </summary>
    Friend Shared Sub Insert(ByVal strfldPackageCode As String, ByVal strfldPackageDescription As String, ByVal shtfldPackageButtonSet As System.Nullable(Of Short), ByVal blnfldPackageActive As Boolean, ByVal decfldPackageTare As System.Nullable(Of Decimal))
        Try
            Dim strInsertStoredProc As String = "INSERT INTO [Package] ([fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare]) " _
             & "VALUES (@fldPackageCode, @fldPackageDescription, @fldPackageButtonSet, @fldPackageActive, @fldPackageTare)"

            ' The Using block disposes, and so closes, the connection even when ExecuteNonQuery
            ' throws; the explicit Close below only runs on the success path.
            Using scConnectionkey As New SqlConnection(Connection.PcsConnectionString)
                scConnectionkey.Open()
                Using scInsert As New SqlCommand(strInsertStoredProc, scConnectionkey)
                    ' Thirty seconds matches the SqlCommand default; a slower statement raises a
                    ' SqlException that the outer Catch wraps.
                    scInsert.CommandTimeout = 30

                    scInsert.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode 'This is primary key, no need for dbnulls
                    scInsert.Parameters.Add("@fldPackageDescription", SqlDbType.VarChar).Value = strfldPackageDescription

                    ' Is Nothing on a Nullable is true when it has no value; ADO.NET sends SQL
                    ' NULL only for DBNull.Value, so ButtonSet = Nothing stores NULL while
                    ' ButtonSet = 3 stores 3.
                    If shtfldPackageButtonSet Is Nothing Then
                        scInsert.Parameters.Add("@fldPackageButtonSet", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        ' The Nullable is boxed to its Short value here, so the parameter carries
                        ' the number, not the wrapper.
                        scInsert.Parameters.Add("@fldPackageButtonSet", SqlDbType.SmallInt).Value = shtfldPackageButtonSet
                    End If

                    scInsert.Parameters.Add("@fldPackageActive", SqlDbType.Bit).Value = blnfldPackageActive 'This field does not allow nulls, no need for dbnull
                    ' Same rule as ButtonSet: Tare = Nothing stores NULL, Tare = 1.25 stores
                    ' 1.2500 in the money column.
                    If decfldPackageTare Is Nothing Then
                        scInsert.Parameters.Add("@fldPackageTare", SqlDbType.Money).Value = DBNull.Value
                    Else
                        scInsert.Parameters.Add("@fldPackageTare", SqlDbType.Money).Value = decfldPackageTare
                    End If

                    ' The affected-row count is ignored; a duplicate fldPackageCode or a NOT NULL
                    ' violation surfaces as a SqlException and is wrapped below.
                    scInsert.ExecuteNonQuery()
                End Using
                scConnectionkey.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrowing keeps the abort's own type for callers instead of letting the general
            ' handler below wrap it in an ApplicationException.
            Throw
        Catch ex As Exception
            ' The message names the table and repeats the inner message; the original exception
            ' stays in InnerException, so callers can still read SQL Server error numbers from it.
            Throw New ApplicationException("clsDbPackage.Insert: Error inserting record to table ""Package"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based insert: each value is read from drRow.Item by column name and passed as is, so a
    ''' null column must already be DBNull.Value in the row; no Nothing-to-DBNull step happens here.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrPackage)
        Try
            Dim strInsertStoredProc As String = "INSERT INTO [Package] ([fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare]) " _
             & "VALUES (@fldPackageCode, @fldPackageDescription, @fldPackageButtonSet, @fldPackageActive, @fldPackageTare)"

            ' Opens a private connection just like the typed Insert, so this insert commits on its
            ' own as soon as it executes.
            Using scConnectionkey As New SqlConnection(Connection.PcsConnectionString)
                scConnectionkey.Open()
                Using scInsert As New SqlCommand(strInsertStoredProc, scConnectionkey)
                    scInsert.CommandTimeout = 30

                    ' The code is taken straight from the row; whatever type Item returns is
                    ' converted by SqlClient to VarChar at execution.
                    scInsert.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPackageCode) 'This is primary key, no need for dbnulls
                    scInsert.Parameters.Add("@fldPackageDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPackageDescription)

                    ' No null check is needed because the row already holds DBNull.Value for a
                    ' missing ButtonSet, which SqlClient sends as NULL.
                    scInsert.Parameters.Add("@fldPackageButtonSet", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldPackageButtonSet) 'This field allows nulls, use DbNulls
                    scInsert.Parameters.Add("@fldPackageActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldPackageActive) 'This field does not allow nulls, no need for dbnull
                    scInsert.Parameters.Add("@fldPackageTare", SqlDbType.Money).Value = drRow.Item(FieldNamefldPackageTare) 'This field allows nulls, use DbNulls

                    ' Same failure path as the typed Insert: a key clash or conversion error
                    ' becomes a SqlException caught below.
                    scInsert.ExecuteNonQuery()
                End Using
                scConnectionkey.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The wrapped message is the same text as the typed Insert's, so InnerException is
            ' what tells which statement failed.
            Throw New ApplicationException("clsDbPackage.Insert: Error inserting record to table ""Package"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open; it is not opened or closed
    ''' here, so the caller can issue several statements on it and remains responsible for disposing
    ''' it. If a local transaction is active on that connection, a command without its Transaction
    ''' set fails with InvalidOperationException, so use the transaction overload instead.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal strfldPackageCode As String, ByVal strfldPackageDescription As String, ByVal shtfldPackageButtonSet As System.Nullable(Of Short), ByVal blnfldPackageActive As Boolean, ByVal decfldPackageTare As System.Nullable(Of Decimal))
        Try
            Dim strInsertStoredProc As String = "INSERT INTO [Package] ([fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare]) " _
             & "VALUES (@fldPackageCode, @fldPackageDescription, @fldPackageButtonSet, @fldPackageActive, @fldPackageTare)"

            ' Only the command is disposed at the end of this block; the connection stays open for
            ' the caller.
            Using scInsert As New SqlCommand(strInsertStoredProc, scConnection)
                scInsert.CommandTimeout = 30
                scInsert.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode 'This is primary key, no need for dbnulls
                scInsert.Parameters.Add("@fldPackageDescription", SqlDbType.VarChar).Value = strfldPackageDescription

                ' Nothing-to-DBNull mapping is identical to the self-contained Insert, so a null
                ' ButtonSet or Tare stores NULL.
                If shtfldPackageButtonSet Is Nothing Then
                    scInsert.Parameters.Add("@fldPackageButtonSet", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    scInsert.Parameters.Add("@fldPackageButtonSet", SqlDbType.SmallInt).Value = shtfldPackageButtonSet
                End If

                scInsert.Parameters.Add("@fldPackageActive", SqlDbType.Bit).Value = blnfldPackageActive 'This field does not allow nulls, no need for dbnull
                If decfldPackageTare Is Nothing Then
                    scInsert.Parameters.Add("@fldPackageTare", SqlDbType.Money).Value = DBNull.Value
                Else
                    scInsert.Parameters.Add("@fldPackageTare", SqlDbType.Money).Value = decfldPackageTare
                End If

                ' Without a transaction the row is committed at once on the caller's connection.
                scInsert.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapping keeps the caller's connection untouched; it stays open after a failure.
            Throw New ApplicationException("clsDbPackage.Insert: Error inserting record to table ""Package"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based insert on the caller's open connection; the row must already carry DBNull.Value
    ''' for null columns, and the connection is left open for the caller.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrPackage)
        Try
            Dim strInsertStoredProc As String = "INSERT INTO [Package] ([fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare]) " _
             & "VALUES (@fldPackageCode, @fldPackageDescription, @fldPackageButtonSet, @fldPackageActive, @fldPackageTare)"

            ' The command is created without a transaction, so it must not be used while the
            ' connection has an active local transaction.
            Using scInsert As New SqlCommand(strInsertStoredProc, scConnection)
                scInsert.CommandTimeout = 30

                scInsert.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPackageCode) 'This is primary key, no need for dbnulls
                scInsert.Parameters.Add("@fldPackageDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPackageDescription)

                ' DBNull values in the row pass through unchanged and become SQL NULL.
                scInsert.Parameters.Add("@fldPackageButtonSet", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldPackageButtonSet) 'This field allows nulls, use DbNulls
                scInsert.Parameters.Add("@fldPackageActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldPackageActive) 'This field does not allow nulls, no need for dbnull
                scInsert.Parameters.Add("@fldPackageTare", SqlDbType.Money).Value = drRow.Item(FieldNamefldPackageTare) 'This field allows nulls, use DbNulls

                ' Commits immediately because no transaction is attached.
                scInsert.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPackage.Insert: Error inserting record to table ""Package"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional insert: stTransaction must belong to scConnection, and the insert becomes
    ''' permanent only when the caller commits. A failure here throws but does not roll back;
    ''' rolling back is left to the caller.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldPackageCode As String, ByVal strfldPackageDescription As String, ByVal shtfldPackageButtonSet As System.Nullable(Of Short), ByVal blnfldPackageActive As Boolean, ByVal decfldPackageTare As System.Nullable(Of Decimal))
        Try
            Dim strInsertStoredProc As String = "INSERT INTO [Package] ([fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare]) " _
             & "VALUES (@fldPackageCode, @fldPackageDescription, @fldPackageButtonSet, @fldPackageActive, @fldPackageTare)"

            ' Passing the transaction to the command enlists the INSERT in it; a transaction from
            ' another connection makes execution fail.
            Using scInsert As New SqlCommand(strInsertStoredProc, scConnection, stTransaction)
                scInsert.CommandTimeout = 30
                scInsert.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode 'This is primary key, no need for dbnulls
                scInsert.Parameters.Add("@fldPackageDescription", SqlDbType.VarChar).Value = strfldPackageDescription

                ' Same Nullable mapping as the other typed inserts.
                If shtfldPackageButtonSet Is Nothing Then
                    scInsert.Parameters.Add("@fldPackageButtonSet", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    scInsert.Parameters.Add("@fldPackageButtonSet", SqlDbType.SmallInt).Value = shtfldPackageButtonSet
                End If

                scInsert.Parameters.Add("@fldPackageActive", SqlDbType.Bit).Value = blnfldPackageActive 'This field does not allow nulls, no need for dbnull
                If decfldPackageTare Is Nothing Then
                    scInsert.Parameters.Add("@fldPackageTare", SqlDbType.Money).Value = DBNull.Value
                Else
                    scInsert.Parameters.Add("@fldPackageTare", SqlDbType.Money).Value = decfldPackageTare
                End If

                ' Until the caller commits, other sessions may be blocked by or unable to see the
                ' new row, depending on their isolation level.
                scInsert.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' After this exception the transaction is still open; the caller decides whether to
            ' roll back.
            Throw New ApplicationException("clsDbPackage.Insert: Error inserting record to table ""Package"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based insert inside the caller's transaction; same DBNull precondition on the row as the
    ''' other row overloads.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrPackage)
        Try
            Dim strInsertStoredProc As String = "INSERT INTO [Package] ([fldPackageCode], [fldPackageDescription], [fldPackageButtonSet], [fldPackageActive], [fldPackageTare]) " _
             & "VALUES (@fldPackageCode, @fldPackageDescription, @fldPackageButtonSet, @fldPackageActive, @fldPackageTare)"

            ' The command joins stTransaction, so the caller's Commit or Rollback decides whether
            ' the row persists.
            Using scInsert As New SqlCommand(strInsertStoredProc, scConnection, stTransaction)
                scInsert.CommandTimeout = 30

                scInsert.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPackageCode) 'This is primary key, no need for dbnulls
                scInsert.Parameters.Add("@fldPackageDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPackageDescription)

                ' Nullable columns rely on the row holding DBNull.Value.
                scInsert.Parameters.Add("@fldPackageButtonSet", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldPackageButtonSet) 'This field allows nulls, use DbNulls
                scInsert.Parameters.Add("@fldPackageActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldPackageActive) 'This field does not allow nulls, no need for dbnull
                scInsert.Parameters.Add("@fldPackageTare", SqlDbType.Money).Value = drRow.Item(FieldNamefldPackageTare) 'This field allows nulls, use DbNulls

                ' Errors here leave the transaction for the caller to roll back.
                scInsert.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The original exception is preserved as InnerException for the caller's rollback
            ' logic.
            Throw New ApplicationException("clsDbPackage.Insert: Error inserting record to table ""Package"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Instance Methods - Update"
    ''' <summary>
    ''' Overwrites every non-key column of the row whose fldPackageCode matches; the code appears
    ''' only in WHERE, so this overload cannot change a package's code.
    ''' </summary>
    Friend Shared Sub Update(ByVal strfldPackageCode As String, ByVal strfldPackageDescription As String, ByVal shtfldPackageButtonSet As System.Nullable(Of Short), ByVal blnfldPackageActive As Boolean, ByVal decfldPackageTare As System.Nullable(Of Decimal))
        Try
            ' All four data columns are always set, so passing Nothing for ButtonSet or Tare
            ' clears that stored value to NULL rather than leaving it as it was.
            Dim strUpdateStoredProc As String = "UPDATE [Package] SET [fldPackageDescription] = @fldPackageDescription, [fldPackageButtonSet] = @fldPackageButtonSet, [fldPackageActive] = @fldPackageActive, [fldPackageTare] = @fldPackageTare" _
             & " WHERE [fldPackageCode] = @fldPackageCode"

            ' Private connection: the update commits on its own and cannot be combined with other
            ' statements in one transaction.
            Using scConnectionkey As New SqlConnection(Connection.PcsConnectionString)
                scConnectionkey.Open()
                Using scUpdate As New SqlCommand(strUpdateStoredProc, scConnectionkey)
                    scUpdate.CommandTimeout = 30
                    scUpdate.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode 'This is primary key, no need for dbnulls
                    scUpdate.Parameters.Add("@fldPackageDescription", SqlDbType.VarChar).Value = strfldPackageDescription

                    ' Nothing becomes DBNull.Value so the column is set to NULL.
                    If shtfldPackageButtonSet Is Nothing Then
                        scUpdate.Parameters.Add("@fldPackageButtonSet", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        scUpdate.Parameters.Add("@fldPackageButtonSet", SqlDbType.SmallInt).Value = shtfldPackageButtonSet
                    End If

                    ' Active is a plain Boolean, so it is always written and never NULL.
                    scUpdate.Parameters.Add("@fldPackageActive", SqlDbType.Bit).Value = blnfldPackageActive 'This field does not allow nulls, no need for dbnull
                    If decfldPackageTare Is Nothing Then
                        scUpdate.Parameters.Add("@fldPackageTare", SqlDbType.Money).Value = DBNull.Value
                    Else
                        scUpdate.Parameters.Add("@fldPackageTare", SqlDbType.Money).Value = decfldPackageTare
                    End If

                    ' If no row has that code, ExecuteNonQuery affects 0 rows and no error is
                    ' raised; the returned count is discarded.
                    scUpdate.ExecuteNonQuery()
                End Using
                scConnectionkey.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps server and connection errors with the table name, keeping the original as
            ' InnerException.
            Throw New ApplicationException("clsDbPackage.Update: Error updating record in table ""Package"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based full update: key and all four data columns come from drRow by column name, so the
    ''' row's fldPackageCode selects which record is overwritten.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrPackage)
        Try
            Dim strUpdateStoredProc As String = "UPDATE [Package] SET [fldPackageDescription] = @fldPackageDescription, [fldPackageButtonSet] = @fldPackageButtonSet, [fldPackageActive] = @fldPackageActive, [fldPackageTare] = @fldPackageTare " _
             & "WHERE [fldPackageCode] = @fldPackageCode"

            ' Opens its own connection, so the update commits immediately.
            Using scConnectionkey As New SqlConnection(Connection.PcsConnectionString)
                scConnectionkey.Open()
                Using scUpdate As New SqlCommand(strUpdateStoredProc, scConnectionkey)
                    scUpdate.CommandTimeout = 30
                    ' This value only locates the row; it is never written.
                    scUpdate.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPackageCode) 'This is primary key, no need for dbnulls
                    scUpdate.Parameters.Add("@fldPackageDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPackageDescription)

                    ' A DBNull in the row clears the column to NULL.
                    scUpdate.Parameters.Add("@fldPackageButtonSet", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldPackageButtonSet) 'This field allows nulls, use DbNulls
                    scUpdate.Parameters.Add("@fldPackageActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldPackageActive) 'This field does not allow nulls, no need for dbnull
                    scUpdate.Parameters.Add("@fldPackageTare", SqlDbType.Money).Value = drRow.Item(FieldNamefldPackageTare) 'This field allows nulls, use DbNulls

                    ' A code that matches no row updates nothing and raises no error.
                    scUpdate.ExecuteNonQuery()
                End Using
                scConnectionkey.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Same wrapping as the typed Update.
            Throw New ApplicationException("clsDbPackage.Update: Error updating record in table ""Package"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' <para>Update: Updates one or many fields of a package record using the supplied parameters.</para>
    ''' <remarks>
    ''' <para>The Package Code is required as it is the primary key. Each parameter name must be the column name with a leading '@'.</para>
    ''' </remarks>
    ''' </summary>
    Friend Shared Sub Update(ByVal strfldPackageCode As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSetColumnValuesStatement As String
            ' Collects one "[column] = @column" fragment per supplied parameter; they are joined
            ' into the SET clause below.
            Dim alSetColumnValues As New System.Collections.Generic.List(Of String)
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                'The following exceptions serve as SQL injection check as well.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' These validation exceptions are thrown inside the Try, so callers receive
                    ' them wrapped in the ApplicationException built in the Catch below.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not System.Text.RegularExpressions.Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    ' After the '@' only letters, digits and underscore are accepted, so
                    ' "@fldPackageTare" passes while "@fld Tare" or a name with ']' is rejected
                    ' before it reaches the SQL text.
                    Throw New ApplicationException("Parameter name contains invalid characters. Parameter: " & spParam.ParameterName)
                Else
                    ' The regex allows exactly one leading '@', so TrimStart removes just that
                    ' one: "@fldPackageTare" yields "[fldPackageTare] = @fldPackageTare".
                    alSetColumnValues.Add("[" & spParam.ParameterName.TrimStart(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next 'loop to create collection of paramters for each column - value pair passed in.

            ' With @fldPackageActive and @fldPackageTare this gives "UPDATE [Package] SET
            ' [fldPackageActive] = @fldPackageActive, [fldPackageTare] = @fldPackageTare WHERE
            ' [fldPackageCode] = @fldPackageCode"; with no parameters the SET list is empty and
            ' the server rejects the statement.
            strSetColumnValuesStatement = "UPDATE [Package] SET " & String.Join(", ", alSetColumnValues.ToArray()) & " WHERE [fldPackageCode] = @fldPackageCode"

            ' Connection is opened only after all parameter names are validated, so a bad name
            ' costs no round trip.
            Using scConnectionkey As New SqlConnection(Connection.PcsConnectionString)
                scConnectionkey.Open()
                Using scUpdate As New SqlCommand(strSetColumnValuesStatement, scConnectionkey)
                    scUpdate.CommandTimeout = 30
                    ' The key is added as its own parameter because the WHERE clause always
                    ' references @fldPackageCode.
                    scUpdate.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode
                    ' Type and value come from the caller's SqlParameter objects, so a NULL must
                    ' be given as DBNull.Value, and a name that is not a real column fails at the
                    ' server.
                    scUpdate.Parameters.AddRange(aspParams)
                    ' Only the columns named in aspParams change; all others keep their stored
                    ' values, and an unmatched code updates nothing.
                    scUpdate.ExecuteNonQuery()
                End Using
                scConnectionkey.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Validation errors and server errors both arrive here and are wrapped the same way.
            Throw New ApplicationException("clsDbPackage.Update: Error updating record in table ""Package"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Full update on the caller's already-open connection, which is left open afterward; it
    ''' carries no transaction, so it fails if a local transaction is active on that connection.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal strfldPackageCode As String, ByVal strfldPackageDescription As String, ByVal shtfldPackageButtonSet As System.Nullable(Of Short), ByVal blnfldPackageActive As Boolean, ByVal decfldPackageTare As System.Nullable(Of Decimal))
        Try
            Dim strUpdateStoredProc As String = "UPDATE [Package] SET [fldPackageDescription] = @fldPackageDescription, [fldPackageButtonSet] = @fldPackageButtonSet, [fldPackageActive] = @fldPackageActive, [fldPackageTare] = @fldPackageTare" _
             & " WHERE [fldPackageCode] = @fldPackageCode"

            ' Only the command is disposed; connection lifetime belongs to the caller.
            Using scUpdate As New SqlCommand(strUpdateStoredProc, scConnection)
                scUpdate.CommandTimeout = 30
                scUpdate.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode 'This is primary key, no need for dbnulls
                scUpdate.Parameters.Add("@fldPackageDescription", SqlDbType.VarChar).Value = strfldPackageDescription

                ' Nothing clears ButtonSet to NULL, as in the other typed updates.
                If shtfldPackageButtonSet Is Nothing Then
                    scUpdate.Parameters.Add("@fldPackageButtonSet", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    scUpdate.Parameters.Add("@fldPackageButtonSet", SqlDbType.SmallInt).Value = shtfldPackageButtonSet
                End If

                scUpdate.Parameters.Add("@fldPackageActive", SqlDbType.Bit).Value = blnfldPackageActive 'This field does not allow nulls, no need for dbnull
                If decfldPackageTare Is Nothing Then
                    scUpdate.Parameters.Add("@fldPackageTare", SqlDbType.Money).Value = DBNull.Value
                Else
                    scUpdate.Parameters.Add("@fldPackageTare", SqlDbType.Money).Value = decfldPackageTare
                End If

                ' Commits immediately; zero matched rows is not treated as an error.
                scUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPackage.Update: Error updating record in table ""Package"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based full update on the caller's open connection; the row must hold DBNull.Value for
    ''' null columns.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrPackage)
        Try
            Dim strUpdateStoredProc As String = "UPDATE [Package] SET [fldPackageDescription] = @fldPackageDescription, [fldPackageButtonSet] = @fldPackageButtonSet, [fldPackageActive] = @fldPackageActive, [fldPackageTare] = @fldPackageTare " _
             & "WHERE [fldPackageCode] = @fldPackageCode"

            ' No transaction is attached, so this runs in autocommit mode on the caller's
            ' connection.
            Using scUpdate As New SqlCommand(strUpdateStoredProc, scConnection)
                scUpdate.CommandTimeout = 30
                scUpdate.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPackageCode) 'This is primary key, no need for dbnulls
                scUpdate.Parameters.Add("@fldPackageDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPackageDescription)

                scUpdate.Parameters.Add("@fldPackageButtonSet", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldPackageButtonSet) 'This field allows nulls, use DbNulls
                scUpdate.Parameters.Add("@fldPackageActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldPackageActive) 'This field does not allow nulls, no need for dbnull
                scUpdate.Parameters.Add("@fldPackageTare", SqlDbType.Money).Value = drRow.Item(FieldNamefldPackageTare) 'This field allows nulls, use DbNulls

                ' Every data column is overwritten with the row's values.
                scUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Connection stays open after a failure for the caller to reuse or close.
            Throw New ApplicationException("clsDbPackage.Update: Error updating record in table ""Package"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' <para>Update: Updates one or many fields of a package record using the supplied parameters on an open connection.</para>
    ''' <remarks>
    ''' <para>The Package Code is required as it is the primary key. Each parameter name must be the column name with a leading '@'.</para>
    ''' </remarks>
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal strfldPackageCode As String, ByVal ParamArray aspParams() As SqlParameter)
        ' Same name validation and SET-list building as the self-contained partial update, but
        ' executed on the caller's open connection, which is left open.
        Try
            Dim strSetColumnValuesStatement As String
            Dim alSetColumnValues As New System.Collections.Generic.List(Of String)
            ' Each parameter name must match "^@\w+$" before it is placed into the SQL text.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                'The following exceptions serve as SQL injection check as well.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not System.Text.RegularExpressions.Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name contains invalid characters. Parameter: " & spParam.ParameterName)
                Else
                    ' Example: "@fldPackageDescription" gives "[fldPackageDescription] =
                    ' @fldPackageDescription".
                    alSetColumnValues.Add("[" & spParam.ParameterName.TrimStart(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next 'loop to create collection of paramters for each column - value pair passed in.

            ' An empty aspParams leaves "SET  WHERE", which the server rejects and the Catch
            ' wraps.
            strSetColumnValuesStatement = "UPDATE [Package] SET " & String.Join(", ", alSetColumnValues.ToArray()) & " WHERE [fldPackageCode] = @fldPackageCode"

            ' Created without a transaction, so it must not run while the connection has an active
            ' local transaction.
            Using scUpdate As New SqlCommand(strSetColumnValuesStatement, scConnection)
                scUpdate.CommandTimeout = 30
                scUpdate.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode
                ' Parameter types and values are exactly those the caller built; they are not
                ' checked against the column types here.
                scUpdate.Parameters.AddRange(aspParams)
                scUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Invalid names and SQL errors are both reported through this wrapper.
            Throw New ApplicationException("clsDbPackage.Update: Error updating record in table ""Package"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Full update inside the caller's transaction: every data column is overwritten, and the
    ''' change becomes permanent only when the caller commits on scConnection.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldPackageCode As String, ByVal strfldPackageDescription As String, ByVal shtfldPackageButtonSet As System.Nullable(Of Short), ByVal blnfldPackageActive As Boolean, ByVal decfldPackageTare As System.Nullable(Of Decimal))
        Try
            Dim strUpdateStoredProc As String = "UPDATE [Package] SET [fldPackageDescription] = @fldPackageDescription, [fldPackageButtonSet] = @fldPackageButtonSet, [fldPackageActive] = @fldPackageActive, [fldPackageTare] = @fldPackageTare" _
             & " WHERE [fldPackageCode] = @fldPackageCode"

            ' stTransaction must belong to scConnection, otherwise execution fails.
            Using scUpdate As New SqlCommand(strUpdateStoredProc, scConnection, stTransaction)
                scUpdate.CommandTimeout = 30
                scUpdate.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode 'This is primary key, no need for dbnulls
                scUpdate.Parameters.Add("@fldPackageDescription", SqlDbType.VarChar).Value = strfldPackageDescription

                ' Nothing in the Nullable arguments sets the column to NULL within the
                ' transaction.
                If shtfldPackageButtonSet Is Nothing Then
                    scUpdate.Parameters.Add("@fldPackageButtonSet", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    scUpdate.Parameters.Add("@fldPackageButtonSet", SqlDbType.SmallInt).Value = shtfldPackageButtonSet
                End If

                scUpdate.Parameters.Add("@fldPackageActive", SqlDbType.Bit).Value = blnfldPackageActive 'This field does not allow nulls, no need for dbnull
                If decfldPackageTare Is Nothing Then
                    scUpdate.Parameters.Add("@fldPackageTare", SqlDbType.Money).Value = DBNull.Value
                Else
                    scUpdate.Parameters.Add("@fldPackageTare", SqlDbType.Money).Value = decfldPackageTare
                End If

                ' Locks taken here are held until the caller commits or rolls back.
                scUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The transaction is not rolled back here; the caller must do it after catching this
            ' exception.
            Throw New ApplicationException("clsDbPackage.Update: Error updating record in table ""Package"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
