' Writes changes to one PosPriceBreak row, found by PriceBreakID, through nine Update overloads.
' They combine three ways of supplying values with three connection modes. The values come from
' typed arguments with Nothing mapped to DBNull, from a clsDrPosPriceBreak row read by FieldName
' keys, or from caller-built SqlParameters that decide which columns appear in SET. The connection
' is either opened and closed per call, supplied by the caller, or supplied by the caller with a
' transaction. Each overload builds its SQL, binds @PriceBreakID and the values, and runs
' ExecuteNonQuery without reading the affected-row count, so an ID that matches no row changes
' nothing and raises no error. Every failure except ThreadAbortException is rethrown as an
' ApplicationException that holds the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosPriceBreak

#Region "Update Methods"

    ''' <summary>
    ''' Updates a record in the "PosPriceBreak" table.
    ''' </summary>
    Friend Shared Sub Update(ByVal guidPriceBreakID As Guid, _
                             ByVal strName As String, _
                             ByVal intCategoryID As Nullable(Of Integer), _
                             ByVal intTypeID As Nullable(Of Integer), _
                             ByVal intLocationID As Nullable(Of Integer), _
                             ByVal strGrade As String, _
                             ByVal strPackage As String, _
                             ByVal intShelfSize As Nullable(Of Integer), _
                             ByVal dtStartDate As Nullable(Of Date), _
                             ByVal dtEndDate As Nullable(Of Date), _
                             ByVal strAvailableDays As String, _
                             ByVal blnActive As Boolean)

        ' SQL building, connection opening and parameter binding all sit inside the Try, so a
        ' failure at any of these steps reaches the wrapping Catch below.
        Try

            ' The SET list is fixed and covers all eleven non-key columns, so every call
            ' overwrites all of them. A caller that wants to keep a column's value must pass the
            ' current value back in. PriceBreakID is used only to find the row and is never
            ' changed.
            Dim strSQL As String = "UPDATE [PosPriceBreak] SET " & _
                        "[Name] = @Name" & _
                        ", [CategoryID] = @CategoryID" & _
                        ", [TypeID] = @TypeID" & _
                        ", [LocationID] = @LocationID" & _
                        ", [Grade] = @Grade" & _
                        ", [Package] = @Package" & _
                        ", [ShelfSize] = @ShelfSize" & _
                        ", [StartDate] = @StartDate" & _
                        ", [EndDate] = @EndDate" & _
                        ", [AvailableDays] = @AvailableDays" & _
                        ", [Active] = @Active" & _
                            " WHERE [PriceBreakID] = @PriceBreakID"

            ' This overload owns its connection: it opens a fresh one from the shared connection
            ' string and disposes it at End Using. With no transaction, the statement commits on
            ' its own and cannot join work a caller has in progress.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Allows thirty seconds before the command is abandoned with a timeout
                    ' exception, which the Catch below wraps like any other failure.
                    scCommand.CommandTimeout = 30
                    ' The key is bound first, but SqlClient matches parameters by name, so the
                    ' order of the Add calls does not have to follow the order of the placeholders
                    ' in the SQL text.
                    scCommand.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakID
                    ' Name has no Nothing-to-DBNull branch. A Nothing string leaves the parameter
                    ' without a value, SqlClient reports it as not supplied, and the call ends in
                    ' the ApplicationException below. NVarChar keeps Unicode text intact.
                    scCommand.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
                    ' A Nullable(Of Integer) without a value compares equal to Nothing here. Such
                    ' an ID is stored as SQL NULL, not as zero, so passing Nothing clears the
                    ' column.
                    If intCategoryID Is Nothing Then
                        scCommand.Parameters.Add("@CategoryID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        ' Reached only when the Nullable has a value, so the boxed integer is
                        ' sent; for example, a CategoryID of 7 is written as 7.
                        scCommand.Parameters.Add("@CategoryID", SqlDbType.Int).Value = intCategoryID
                    End If
                    If intTypeID Is Nothing Then
                        scCommand.Parameters.Add("@TypeID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TypeID", SqlDbType.Int).Value = intTypeID
                    End If
                    If intLocationID Is Nothing Then
                        scCommand.Parameters.Add("@LocationID", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@LocationID", SqlDbType.Int).Value = intLocationID
                    End If
                    ' Grade and Package are plain strings, so Nothing is their only empty case. An
                    ' empty string is not Nothing and is stored as an empty value rather than
                    ' NULL. VarChar sends the text as non-Unicode.
                    If strGrade Is Nothing Then
                        scCommand.Parameters.Add("@Grade", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Grade", SqlDbType.VarChar).Value = strGrade
                    End If
                    If strPackage Is Nothing Then
                        scCommand.Parameters.Add("@Package", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Package", SqlDbType.VarChar).Value = strPackage
                    End If
                    ' ShelfSize follows the same rule as the ID columns: no value means NULL, and
                    ' zero is stored as zero.
                    If intShelfSize Is Nothing Then
                        scCommand.Parameters.Add("@ShelfSize", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ShelfSize", SqlDbType.Int).Value = intShelfSize
                    End If
                    ' Dates are sent as SqlDbType.DateTime, whose range is narrower than .NET
                    ' Date. Date.MinValue and other very early values are therefore rejected by
                    ' SqlClient and arrive as the wrapped exception.
                    If dtStartDate Is Nothing Then
                        scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = dtStartDate
                    End If
                    If dtEndDate Is Nothing Then
                        scCommand.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = dtEndDate
                    End If
                    ' AvailableDays, like Name, is bound without a DBNull branch, so it needs a
                    ' non-Nothing string. Its text is stored as given, with no format check here.
                    scCommand.Parameters.Add("@AvailableDays", SqlDbType.VarChar).Value = strAvailableDays
                    ' The Boolean goes to a bit parameter: True is sent as 1 and False as 0.
                    scCommand.Parameters.Add("@Active", SqlDbType.Bit).Value = blnActive

                    ' The affected-row count returned here is discarded, so callers cannot tell an
                    ' update of a missing ID from a successful one.
                    scCommand.ExecuteNonQuery()

                End Using
                ' Returns the connection to the pool as soon as the update succeeds. If
                ' ExecuteNonQuery throws, this line is skipped and End Using still disposes the
                ' connection.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Caught ahead of the general Exception clause so that a thread abort propagates as
            ' itself instead of being wrapped. Throw without an argument keeps the original stack
            ' trace.
            Throw
        Catch ex As Exception
            ' Every other failure becomes an ApplicationException, whether it comes from opening
            ' the connection, a constraint violation or a timeout. Its message puts the method and
            ' table in front of the original message, and its InnerException holds the original.
            Throw New ApplicationException("clsDbPosPriceBreak.Update: Error updating record in table ""PosPriceBreak"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Updates a record in the "PosPriceBreak" table.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrPosPriceBreak)

        Try

            ' This is the same fixed SET list as the typed overload, so the row must supply all
            ' eleven columns plus the key.
            Dim strSQL As String = "UPDATE [PosPriceBreak] SET " & _
                        "[Name] = @Name" & _
                        ", [CategoryID] = @CategoryID" & _
                        ", [TypeID] = @TypeID" & _
                        ", [LocationID] = @LocationID" & _
                        ", [Grade] = @Grade" & _
                        ", [Package] = @Package" & _
                        ", [ShelfSize] = @ShelfSize" & _
                        ", [StartDate] = @StartDate" & _
                        ", [EndDate] = @EndDate" & _
                        ", [AvailableDays] = @AvailableDays" & _
                        ", [Active] = @Active" & _
                            " WHERE [PriceBreakID] = @PriceBreakID"

            ' Opens and disposes its own connection per call, exactly as the typed overload does,
            ' so this update cannot take part in a caller's transaction.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30
                    ' Each value comes from the row's indexer, keyed by a FieldName name, and is
                    ' assigned unchanged. There is no Nothing check here, so for NULL to be
                    ' written the row must yield DBNull.Value; a Nothing would leave the parameter
                    ' unsupplied.
                    scCommand.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePriceBreakID)
                    scCommand.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
                    ' The SqlDbType declared on each parameter decides how the value is sent, so
                    ' the row's value must convert to it; for example, an Int parameter needs an
                    ' integer or DBNull.
                    scCommand.Parameters.Add("@CategoryID", SqlDbType.Int).Value = drRow(FieldNameCategoryID)
                    scCommand.Parameters.Add("@TypeID", SqlDbType.Int).Value = drRow(FieldNameTypeID)
                    scCommand.Parameters.Add("@LocationID", SqlDbType.Int).Value = drRow(FieldNameLocationID)
                    scCommand.Parameters.Add("@Grade", SqlDbType.VarChar).Value = drRow(FieldNameGrade)
                    scCommand.Parameters.Add("@Package", SqlDbType.VarChar).Value = drRow(FieldNamePackage)
                    scCommand.Parameters.Add("@ShelfSize", SqlDbType.Int).Value = drRow(FieldNameShelfSize)
                    scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = drRow(FieldNameStartDate)
                    scCommand.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = drRow(FieldNameEndDate)
                    scCommand.Parameters.Add("@AvailableDays", SqlDbType.VarChar).Value = drRow(FieldNameAvailableDays)
                    scCommand.Parameters.Add("@Active", SqlDbType.Bit).Value = drRow(FieldNameActive)

                    ' A row whose PriceBreakID no longer exists in the table updates nothing, and
                    ' the method still returns normally.
                    scCommand.ExecuteNonQuery()

                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreak.Update: Error updating record in table ""PosPriceBreak"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Updates a record in the "PosPriceBreak" table.
    ''' </summary>
    ''' <param name="aspParams">Array of parameters, each name must include the leading "@"; the field name is taken from the param name.</param>
    ''' <remarks>
    ''' Example:
    ''' [FirstName] = @FirstName, [LastName] = @LastName
    ''' </remarks>
    Friend Shared Sub Update(ByVal guidPriceBreakID As Guid, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        ' Collects one "[Column] = @Column" fragment per parameter, in the order the caller passed
        ' them.
        Dim alstParamNames As New List(Of String)

        Try

            For Each spParam As SqlParameter In aspParams
                ' This check runs before any connection is opened, so a bad name costs no round
                ' trip. The throw is inside the Try, so the caller sees it rewrapped, with the
                ' Update error text in front of this message.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The column name is the parameter name with its leading '@' characters removed,
                ' so parameter names must match column names exactly. TrimStart removes every
                ' leading '@', so "@@Grade" becomes "[Grade] = @@Grade".
                alstParamNames.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' For example, parameters @Name and @Active give "UPDATE [PosPriceBreak] SET [Name] =
            ' @Name, [Active] = @Active WHERE [PriceBreakID] = @PriceBreakID", and columns not
            ' passed keep their stored values. An empty array leaves the SET clause empty, the
            ' server rejects the statement, and the error arrives as an ApplicationException.
            strSQL = "UPDATE [PosPriceBreak] SET " & String.Join(", ", alstParamNames.ToArray) & " WHERE [PriceBreakID] = @PriceBreakID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30
                    ' This method adds the key parameter itself, so callers supply only the
                    ' columns to be set.
                    scCommand.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakID
                    ' AddRange attaches the caller's own SqlParameter objects with whatever type,
                    ' size and value the caller set on them. SqlClient lets a parameter object
                    ' belong to only one collection at a time, so each call needs parameter
                    ' objects that no other command holds.
                    scCommand.Parameters.AddRange(aspParams)

                    scCommand.ExecuteNonQuery()

                End Using
                ' Returns the connection to the pool on success. End Using still disposes it when
                ' the statement throws.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreak.Update: Error updating record in table ""PosPriceBreak"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Updates a record in the "PosPriceBreak" table.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal guidPriceBreakID As Guid, _
                             ByVal strName As String, _
                             ByVal intCategoryID As Nullable(Of Integer), _
                             ByVal intTypeID As Nullable(Of Integer), _
                             ByVal intLocationID As Nullable(Of Integer), _
                             ByVal strGrade As String, _
                             ByVal strPackage As String, _
                             ByVal intShelfSize As Nullable(Of Integer), _
                             ByVal dtStartDate As Nullable(Of Date), _
                             ByVal dtEndDate As Nullable(Of Date), _
                             ByVal strAvailableDays As String, _
                             ByVal blnActive As Boolean)

        Try

            Dim strSQL As String = "UPDATE [PosPriceBreak] SET " & _
                        "[Name] = @Name" & _
                        ", [CategoryID] = @CategoryID" & _
                        ", [TypeID] = @TypeID" & _
                        ", [LocationID] = @LocationID" & _
                        ", [Grade] = @Grade" & _
                        ", [Package] = @Package" & _
                        ", [ShelfSize] = @ShelfSize" & _
                        ", [StartDate] = @StartDate" & _
                        ", [EndDate] = @EndDate" & _
                        ", [AvailableDays] = @AvailableDays" & _
                        ", [Active] = @Active" & _
                            " WHERE [PriceBreakID] = @PriceBreakID"

            ' The caller owns scConnection: it must already be open, and it is neither opened nor
            ' closed here, so it stays usable afterwards. A closed connection makes
            ' ExecuteNonQuery throw, which is wrapped like any other failure. No transaction is
            ' set, so SqlClient refuses the command if the caller has begun a transaction on this
            ' connection.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakID
                scCommand.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
                ' This uses the same Nothing-to-DBNull mapping as the self-connecting typed
                ' overload. Keep the two in step when columns change.
                If intCategoryID Is Nothing Then
                    scCommand.Parameters.Add("@CategoryID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CategoryID", SqlDbType.Int).Value = intCategoryID
                End If
                If intTypeID Is Nothing Then
                    scCommand.Parameters.Add("@TypeID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TypeID", SqlDbType.Int).Value = intTypeID
                End If
                If intLocationID Is Nothing Then
                    scCommand.Parameters.Add("@LocationID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LocationID", SqlDbType.Int).Value = intLocationID
                End If
                If strGrade Is Nothing Then
                    scCommand.Parameters.Add("@Grade", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Grade", SqlDbType.VarChar).Value = strGrade
                End If
                If strPackage Is Nothing Then
                    scCommand.Parameters.Add("@Package", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Package", SqlDbType.VarChar).Value = strPackage
                End If
                If intShelfSize Is Nothing Then
                    scCommand.Parameters.Add("@ShelfSize", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ShelfSize", SqlDbType.Int).Value = intShelfSize
                End If
                ' The same DateTime range limit applies here. An out-of-range date fails before
                ' anything is written.
                If dtStartDate Is Nothing Then
                    scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = dtStartDate
                End If
                If dtEndDate Is Nothing Then
                    scCommand.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = dtEndDate
                End If
                scCommand.Parameters.Add("@AvailableDays", SqlDbType.VarChar).Value = strAvailableDays
                scCommand.Parameters.Add("@Active", SqlDbType.Bit).Value = blnActive

                ' Only the command is disposed at End Using; the connection stays open for the
                ' caller.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The wrapped exception leaves the caller's connection open; nothing here resets or
            ' closes it.
            Throw New ApplicationException("clsDbPosPriceBreak.Update: Error updating record in table ""PosPriceBreak"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Updates a record in the "PosPriceBreak" table.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal drRow As clsDrPosPriceBreak)

        Try

            Dim strSQL As String = "UPDATE [PosPriceBreak] SET " & _
                        "[Name] = @Name" & _
                        ", [CategoryID] = @CategoryID" & _
                        ", [TypeID] = @TypeID" & _
                        ", [LocationID] = @LocationID" & _
                        ", [Grade] = @Grade" & _
                        ", [Package] = @Package" & _
                        ", [ShelfSize] = @ShelfSize" & _
                        ", [StartDate] = @StartDate" & _
                        ", [EndDate] = @EndDate" & _
                        ", [AvailableDays] = @AvailableDays" & _
                        ", [Active] = @Active" & _
                            " WHERE [PriceBreakID] = @PriceBreakID"

            ' Runs on the caller's open connection with no transaction. The command is disposed
            ' here, but the connection is not.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                ' Values are assigned straight from the row, so NULL handling depends on the row
                ' holding DBNull.Value for its empty columns.
                scCommand.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePriceBreakID)
                scCommand.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
                scCommand.Parameters.Add("@CategoryID", SqlDbType.Int).Value = drRow(FieldNameCategoryID)
                scCommand.Parameters.Add("@TypeID", SqlDbType.Int).Value = drRow(FieldNameTypeID)
                scCommand.Parameters.Add("@LocationID", SqlDbType.Int).Value = drRow(FieldNameLocationID)
                scCommand.Parameters.Add("@Grade", SqlDbType.VarChar).Value = drRow(FieldNameGrade)
                scCommand.Parameters.Add("@Package", SqlDbType.VarChar).Value = drRow(FieldNamePackage)
                scCommand.Parameters.Add("@ShelfSize", SqlDbType.Int).Value = drRow(FieldNameShelfSize)
                scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = drRow(FieldNameStartDate)
                scCommand.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = drRow(FieldNameEndDate)
                scCommand.Parameters.Add("@AvailableDays", SqlDbType.VarChar).Value = drRow(FieldNameAvailableDays)
                scCommand.Parameters.Add("@Active", SqlDbType.Bit).Value = drRow(FieldNameActive)

                ' The row object is only read; nothing written back by the server is copied into
                ' it.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreak.Update: Error updating record in table ""PosPriceBreak"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Updates a record in the "PosPriceBreak" table.
    ''' </summary>
    ''' <param name="aspParams">Array of parameters, each name must include the leading "@"; the field name is taken from the param name.</param>
    ''' <remarks>
    ''' Example:
    ''' [FirstName] = @FirstName, [LastName] = @LastName
    ''' </remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal guidPriceBreakID As Guid, _
                             ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        Dim alstParamNames As New List(Of String)

        Try

            ' The column fragments are built and validated before the command exists, so a missing
            ' '@' fails without touching the caller's connection.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstParamNames.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' The statement has the same shape as the self-connecting ParamArray overload. Only
            ' the columns named by the parameters change, and only on the row matching
            ' @PriceBreakID.
            strSQL = "UPDATE [PosPriceBreak] SET " & String.Join(", ", alstParamNames.ToArray) & " WHERE [PriceBreakID] = @PriceBreakID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakID
                ' The caller's parameter objects are attached as they are, so their declared types
                ' and values go to the server unchanged.
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreak.Update: Error updating record in table ""PosPriceBreak"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Updates a record in the "PosPriceBreak" table.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal guidPriceBreakID As Guid, _
                             ByVal strName As String, _
                             ByVal intCategoryID As Nullable(Of Integer), _
                             ByVal intTypeID As Nullable(Of Integer), _
                             ByVal intLocationID As Nullable(Of Integer), _
                             ByVal strGrade As String, _
                             ByVal strPackage As String, _
                             ByVal intShelfSize As Nullable(Of Integer), _
                             ByVal dtStartDate As Nullable(Of Date), _
                             ByVal dtEndDate As Nullable(Of Date), _
                             ByVal strAvailableDays As String, _
                             ByVal blnActive As Boolean)

        Try

            Dim strSQL As String = "UPDATE [PosPriceBreak] SET " & _
                        "[Name] = @Name" & _
                        ", [CategoryID] = @CategoryID" & _
                        ", [TypeID] = @TypeID" & _
                        ", [LocationID] = @LocationID" & _
                        ", [Grade] = @Grade" & _
                        ", [Package] = @Package" & _
                        ", [ShelfSize] = @ShelfSize" & _
                        ", [StartDate] = @StartDate" & _
                        ", [EndDate] = @EndDate" & _
                        ", [AvailableDays] = @AvailableDays" & _
                        ", [Active] = @Active" & _
                            " WHERE [PriceBreakID] = @PriceBreakID"

            ' Passing stTransaction enlists the command in the caller's transaction, which
            ' SqlClient requires while a local transaction is pending on the connection. The
            ' transaction must belong to scConnection. The update becomes permanent only when the
            ' caller commits and is undone if the caller rolls back.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' The timeout covers only this statement, not the surrounding transaction.
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakID
                scCommand.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
                If intCategoryID Is Nothing Then
                    scCommand.Parameters.Add("@CategoryID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CategoryID", SqlDbType.Int).Value = intCategoryID
                End If
                If intTypeID Is Nothing Then
                    scCommand.Parameters.Add("@TypeID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TypeID", SqlDbType.Int).Value = intTypeID
                End If
                If intLocationID Is Nothing Then
                    scCommand.Parameters.Add("@LocationID", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LocationID", SqlDbType.Int).Value = intLocationID
                End If
                If strGrade Is Nothing Then
                    scCommand.Parameters.Add("@Grade", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Grade", SqlDbType.VarChar).Value = strGrade
                End If
                If strPackage Is Nothing Then
                    scCommand.Parameters.Add("@Package", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Package", SqlDbType.VarChar).Value = strPackage
                End If
                If intShelfSize Is Nothing Then
                    scCommand.Parameters.Add("@ShelfSize", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ShelfSize", SqlDbType.Int).Value = intShelfSize
                End If
                If dtStartDate Is Nothing Then
                    scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = dtStartDate
                End If
                If dtEndDate Is Nothing Then
                    scCommand.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = dtEndDate
                End If
                scCommand.Parameters.Add("@AvailableDays", SqlDbType.VarChar).Value = strAvailableDays
                scCommand.Parameters.Add("@Active", SqlDbType.Bit).Value = blnActive

                ' Locks taken by this update are held until the caller ends the transaction.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapping the error does not roll anything back. The transaction stays open, and the
            ' caller decides whether to roll it back.
            Throw New ApplicationException("clsDbPosPriceBreak.Update: Error updating record in table ""PosPriceBreak"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Updates a record in the "PosPriceBreak" table.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal drRow As clsDrPosPriceBreak)

        Try

            Dim strSQL As String = "UPDATE [PosPriceBreak] SET " & _
                        "[Name] = @Name" & _
                        ", [CategoryID] = @CategoryID" & _
                        ", [TypeID] = @TypeID" & _
                        ", [LocationID] = @LocationID" & _
                        ", [Grade] = @Grade" & _
                        ", [Package] = @Package" & _
                        ", [ShelfSize] = @ShelfSize" & _
                        ", [StartDate] = @StartDate" & _
                        ", [EndDate] = @EndDate" & _
                        ", [AvailableDays] = @AvailableDays" & _
                        ", [Active] = @Active" & _
                            " WHERE [PriceBreakID] = @PriceBreakID"

            ' Enlists the command in the caller's transaction, as in the typed transaction
            ' overload. Both scConnection and stTransaction must be the pair the caller began.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                ' Row values are passed through without conversion, so empty columns must be
                ' DBNull.Value in the row.
                scCommand.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNamePriceBreakID)
                scCommand.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
                scCommand.Parameters.Add("@CategoryID", SqlDbType.Int).Value = drRow(FieldNameCategoryID)
                scCommand.Parameters.Add("@TypeID", SqlDbType.Int).Value = drRow(FieldNameTypeID)
                scCommand.Parameters.Add("@LocationID", SqlDbType.Int).Value = drRow(FieldNameLocationID)
                scCommand.Parameters.Add("@Grade", SqlDbType.VarChar).Value = drRow(FieldNameGrade)
                scCommand.Parameters.Add("@Package", SqlDbType.VarChar).Value = drRow(FieldNamePackage)
                scCommand.Parameters.Add("@ShelfSize", SqlDbType.Int).Value = drRow(FieldNameShelfSize)
                scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = drRow(FieldNameStartDate)
                scCommand.Parameters.Add("@EndDate", SqlDbType.DateTime).Value = drRow(FieldNameEndDate)
                scCommand.Parameters.Add("@AvailableDays", SqlDbType.VarChar).Value = drRow(FieldNameAvailableDays)
                scCommand.Parameters.Add("@Active", SqlDbType.Bit).Value = drRow(FieldNameActive)

                ' The change stays inside the caller's transaction until that transaction is
                ' committed.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreak.Update: Error updating record in table ""PosPriceBreak"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Updates a record in the "PosPriceBreak" table.
    ''' </summary>
    ''' <param name="aspParams">Array of parameters, each name must include the leading "@"; the field name is taken from the param name.</param>
    ''' <remarks>
    ''' Example:
    ''' [FirstName] = @FirstName, [LastName] = @LastName
    ''' </remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal guidPriceBreakID As Guid, _
                             ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        Dim alstParamNames As New List(Of String)

        Try

            For Each spParam As SqlParameter In aspParams
                ' Validation happens before the command is created, so a bad parameter name leaves
                ' the caller's transaction untouched by this call.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alstParamNames.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With parameters @Grade and @ShelfSize, this gives "UPDATE [PosPriceBreak] SET
            ' [Grade] = @Grade, [ShelfSize] = @ShelfSize WHERE [PriceBreakID] = @PriceBreakID".
            strSQL = "UPDATE [PosPriceBreak] SET " & String.Join(", ", alstParamNames.ToArray) & " WHERE [PriceBreakID] = @PriceBreakID"

            ' The command joins the caller's transaction, so this partial update commits or rolls
            ' back together with the caller's other statements.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@PriceBreakID", SqlDbType.UniqueIdentifier).Value = guidPriceBreakID
                ' The caller's parameter objects are added after the key and become attached to
                ' this command's collection.
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures are wrapped but not rolled back; the caller's transaction remains the
            ' caller's to finish.
            Throw New ApplicationException("clsDbPosPriceBreak.Update: Error updating record in table ""PosPriceBreak"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
