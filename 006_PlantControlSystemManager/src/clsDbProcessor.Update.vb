' Writes one row of the Processor table, chosen by fldProcessorID, through nine Update overloads
' that differ in where the connection comes from and where the values come from. Three overloads
' open and close their own connection from Connection.PcsConnectionString, three run on a
' connection the caller has already opened, and two also enlist in the caller's SqlTransaction.
' Values come either from separate arguments, from a clsDbProcessor.clsDrProcessor row through the
' class's field-name constants, or from a caller-built set of SqlParameters that updates only the
' named columns. Every overload sends the same parameterised UPDATE shape with a 30-second
' timeout. Each one rethrows ThreadAbortException untouched and wraps any other failure in an
' ApplicationException that names this method and table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProcessor

#Region "Field Name Constants"

#End Region

#Region "Update"

    ''' <summary>
    ''' Overwrites every non-key column of one Processor row with the given arguments, using a
    ''' connection this method opens and disposes itself. The rows-affected count is not read, so an
    ''' ID that matches no row finishes quietly with nothing changed. A matching row is fully
    ''' replaced: any field a caller leaves out is not kept at its stored value but set from
    ''' whatever argument was passed.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldProcessorID As Int64, _
        ByVal strfldProcessorCode As String, _
        ByVal strfldProcessorName As String, _
        ByVal strfldProcessorAddress As String, _
        ByVal strfldProcessorCity As String, _
        ByVal strfldProcessorState As String, _
        ByVal strfldProcessorPostcode As String, _
        ByVal strfldProcessorTel As String, _
        ByVal strfldProcessorFax As String, _
        ByVal strfldProcessorEmail As String, _
        ByVal strfldProcessorWeb As String, _
        ByVal strfldProcessorABN As String, _
        ByVal strfldProcessorContact1 As String, _
        ByVal strfldProcessorContact2 As String, _
        ByVal blnfldProcessorActive As Boolean)

        ' The Try spans opening the connection as well as running the command, so a bad connection
        ' string or an unreachable server is wrapped the same way as a failed UPDATE.
        Try

            ' Every @name in this text must have a matching parameter added below, or the server
            ' rejects the statement. fldProcessorID appears only in the WHERE clause, so this
            ' statement can select a row by its key but can never change that key.
            Const SQL As String = "UPDATE [Processor] " & _
                "SET [fldProcessorCode] = @fldProcessorCode, [fldProcessorName] = @fldProcessorName, [fldProcessorAddress] = @fldProcessorAddress, " & _
                    "[fldProcessorCity] = @fldProcessorCity, [fldProcessorState] = @fldProcessorState, [fldProcessorPostcode] = @fldProcessorPostcode, " & _
                    "[fldProcessorTel] = @fldProcessorTel, [fldProcessorFax] = @fldProcessorFax, [fldProcessorEmail] = @fldProcessorEmail, " & _
                    "[fldProcessorWeb] = @fldProcessorWeb, [fldProcessorABN] = @fldProcessorABN, [fldProcessorContact1] = @fldProcessorContact1, " & _
                    "[fldProcessorContact2] = @fldProcessorContact2, [fldProcessorActive] = @fldProcessorActive " & _
                "WHERE [fldProcessorID] = @fldProcessorID"

            ' The Using block disposes the connection even when Open or ExecuteNonQuery throws, so
            ' a failure inside this block does not leave a connection held open.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(SQL, scConnection)
                    ' The command is cancelled after 30 seconds, for example while waiting on a
                    ' lock. The resulting SqlException then reaches the wrapping catch below like
                    ' any other error.
                    scCommand.CommandTimeout = 30

                    ' SqlClient binds parameters by name, not by position, so the order of these
                    ' Add calls does not have to follow the order of the columns in the SQL text.
                    scCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
                    scCommand.Parameters.Add("@fldProcessorCode", SqlDbType.VarChar).Value = strfldProcessorCode
                    scCommand.Parameters.Add("@fldProcessorName", SqlDbType.VarChar).Value = strfldProcessorName
                    scCommand.Parameters.Add("@fldProcessorAddress", SqlDbType.VarChar).Value = strfldProcessorAddress
                    scCommand.Parameters.Add("@fldProcessorCity", SqlDbType.VarChar).Value = strfldProcessorCity
                    scCommand.Parameters.Add("@fldProcessorState", SqlDbType.VarChar).Value = strfldProcessorState
                    scCommand.Parameters.Add("@fldProcessorPostcode", SqlDbType.VarChar).Value = strfldProcessorPostcode
                    scCommand.Parameters.Add("@fldProcessorTel", SqlDbType.VarChar).Value = strfldProcessorTel
                    scCommand.Parameters.Add("@fldProcessorFax", SqlDbType.VarChar).Value = strfldProcessorFax
                    scCommand.Parameters.Add("@fldProcessorEmail", SqlDbType.VarChar).Value = strfldProcessorEmail
                    scCommand.Parameters.Add("@fldProcessorWeb", SqlDbType.VarChar).Value = strfldProcessorWeb
                    scCommand.Parameters.Add("@fldProcessorABN", SqlDbType.VarChar).Value = strfldProcessorABN
                    scCommand.Parameters.Add("@fldProcessorContact1", SqlDbType.VarChar).Value = strfldProcessorContact1
                    scCommand.Parameters.Add("@fldProcessorContact2", SqlDbType.VarChar).Value = strfldProcessorContact2
                    ' The Boolean is sent as a SQL bit, so True is stored as 1 and False as 0.
                    scCommand.Parameters.Add("@fldProcessorActive", SqlDbType.Bit).Value = blnfldProcessorActive


                    ' Only the side effect matters here. The count of updated rows returned by
                    ' ExecuteNonQuery is discarded, so the caller cannot tell a real update from a
                    ' missing ID.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Closing here ends the session as soon as the work succeeds. If an error skips
                ' this line, the End Using below still disposes the connection, and disposing also
                ' closes it.
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is passed on with its own type instead of being turned into an
            ' ApplicationException, so code that handles thread aborts still recognises it.
            Throw

        Catch ex As Exception
            ' Every other failure, such as a timeout, a constraint violation or a connection
            ' error, becomes an ApplicationException with the method and table in its message. The
            ' original exception is kept as InnerException for diagnosis.
            Throw New ApplicationException("clsDbProcessor.Update: Error updating record in table ""Processor"": " & ex.Message, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Writes the same full set of columns as the argument overload, but reads each value from
    ''' drRow by the clsDbProcessor field-name constants. Each value is used exactly as drRow.Item
    ''' returns it. This method does no conversion; the SqlDbType declared on each parameter decides
    ''' how the value is sent.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDbProcessor.clsDrProcessor)

        Try

            Const SQL As String = "UPDATE [Processor] " & _
                "SET [fldProcessorCode] = @fldProcessorCode, [fldProcessorName] = @fldProcessorName, [fldProcessorAddress] = @fldProcessorAddress, " & _
                    "[fldProcessorCity] = @fldProcessorCity, [fldProcessorState] = @fldProcessorState, [fldProcessorPostcode] = @fldProcessorPostcode, " & _
                    "[fldProcessorTel] = @fldProcessorTel, [fldProcessorFax] = @fldProcessorFax, [fldProcessorEmail] = @fldProcessorEmail, " & _
                    "[fldProcessorWeb] = @fldProcessorWeb, [fldProcessorABN] = @fldProcessorABN, [fldProcessorContact1] = @fldProcessorContact1, " & _
                    "[fldProcessorContact2] = @fldProcessorContact2, [fldProcessorActive] = @fldProcessorActive " & _
                "WHERE [fldProcessorID] = @fldProcessorID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(SQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' The key is read from the row as well, so the row's own fldProcessorID
                    ' decides which database record is overwritten.
                    scCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorID)
                    scCommand.Parameters.Add("@fldProcessorCode", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorCode)
                    scCommand.Parameters.Add("@fldProcessorName", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorName)
                    scCommand.Parameters.Add("@fldProcessorAddress", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorAddress)
                    scCommand.Parameters.Add("@fldProcessorCity", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorCity)
                    scCommand.Parameters.Add("@fldProcessorState", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorState)
                    scCommand.Parameters.Add("@fldProcessorPostcode", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorPostcode)
                    scCommand.Parameters.Add("@fldProcessorTel", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorTel)
                    scCommand.Parameters.Add("@fldProcessorFax", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorFax)
                    scCommand.Parameters.Add("@fldProcessorEmail", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorEmail)
                    scCommand.Parameters.Add("@fldProcessorWeb", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorWeb)
                    scCommand.Parameters.Add("@fldProcessorABN", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorABN)
                    scCommand.Parameters.Add("@fldProcessorContact1", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorContact1)
                    scCommand.Parameters.Add("@fldProcessorContact2", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorContact2)
                    ' The active flag goes in as a bit, like the Boolean in the argument overload.
                    ' How it is converted depends on what drRow.Item holds for that field.
                    scCommand.Parameters.Add("@fldProcessorActive", SqlDbType.Bit).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorActive)


                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProcessor.Update: Error updating record in table ""Processor"": " & ex.Message, ex)
        End Try


    End Sub

    Friend Shared Sub Update(ByVal lngfldProcessorID As Int64, ByVal ParamArray aspParams() As SqlParameter)

        Dim SQL As String
        ' Collects one "[column] = @name" fragment per parameter, in the order the caller passed
        ' them, before they are joined into the SET clause.
        Dim strParameters As New List(Of String)

        Try
            For Each Parameter As SqlParameter In aspParams
                ' Parameter names double as column names, so each one must begin with @. This
                ' exception is raised inside the Try, so the caller receives it wrapped again by
                ' the general catch below, with the "clsDbProcessor.Update: Error updating record"
                ' prefix ahead of this message.
                If Not Parameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Parameter.ParameterName)
                ' The column name is the parameter name with its leading @ removed and put in
                ' square brackets. For example, @fldProcessorCity becomes "[fldProcessorCity] =
                ' @fldProcessorCity".
                strParameters.Add("[" & Parameter.ParameterName.TrimStart("@"c) & "] = " & Parameter.ParameterName)
            Next
            ' The fragments are joined with ", ", and the key test is added as a fixed WHERE
            ' clause. That @fldProcessorID is then supplied separately from lngfldProcessorID, not
            ' from the caller's parameters.
            SQL = "UPDATE [Processor] SET " & String.Join(", ", strParameters.ToArray) & " WHERE [fldProcessorID] = @fldProcessorID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(SQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' The key parameter is added before the caller's parameters so that the WHERE
                    ' clause always has its value.
                    scCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
                    ' The caller's own SqlParameter objects are attached as they are, so their
                    ' types, sizes and values are sent unchanged. This method only reads their
                    ' names.
                    scCommand.Parameters.AddRange(aspParams)

                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProcessor.Update: Error updating record in table ""Processor"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same full-column update as the first overload, but run on a connection the caller owns. The
    ''' connection must already be open, because SqlCommand cannot run on a closed connection. This
    ''' method neither opens, closes nor disposes it, so one connection can serve several calls.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
        ByVal lngfldProcessorID As Int64, _
        ByVal strfldProcessorCode As String, _
        ByVal strfldProcessorName As String, _
        ByVal strfldProcessorAddress As String, _
        ByVal strfldProcessorCity As String, _
        ByVal strfldProcessorState As String, _
        ByVal strfldProcessorPostcode As String, _
        ByVal strfldProcessorTel As String, _
        ByVal strfldProcessorFax As String, _
        ByVal strfldProcessorEmail As String, _
        ByVal strfldProcessorWeb As String, _
        ByVal strfldProcessorABN As String, _
        ByVal strfldProcessorContact1 As String, _
        ByVal strfldProcessorContact2 As String, _
        ByVal blnfldProcessorActive As Boolean)

        Try

            ' The statement text is the same as in the self-connecting overloads, so a column
            ' change has to be made in each copy of this constant and in its parameter list.
            Const SQL As String = "UPDATE [Processor] " & _
                "SET [fldProcessorCode] = @fldProcessorCode, [fldProcessorName] = @fldProcessorName, [fldProcessorAddress] = @fldProcessorAddress, " & _
                    "[fldProcessorCity] = @fldProcessorCity, [fldProcessorState] = @fldProcessorState, [fldProcessorPostcode] = @fldProcessorPostcode, " & _
                    "[fldProcessorTel] = @fldProcessorTel, [fldProcessorFax] = @fldProcessorFax, [fldProcessorEmail] = @fldProcessorEmail, " & _
                    "[fldProcessorWeb] = @fldProcessorWeb, [fldProcessorABN] = @fldProcessorABN, [fldProcessorContact1] = @fldProcessorContact1, " & _
                    "[fldProcessorContact2] = @fldProcessorContact2, [fldProcessorActive] = @fldProcessorActive " & _
                "WHERE [fldProcessorID] = @fldProcessorID"

            ' Only the command is disposed here. The caller's connection stays open after both
            ' success and failure.
            Using scCommand As New SqlCommand(SQL, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
                scCommand.Parameters.Add("@fldProcessorCode", SqlDbType.VarChar).Value = strfldProcessorCode
                scCommand.Parameters.Add("@fldProcessorName", SqlDbType.VarChar).Value = strfldProcessorName
                scCommand.Parameters.Add("@fldProcessorAddress", SqlDbType.VarChar).Value = strfldProcessorAddress
                scCommand.Parameters.Add("@fldProcessorCity", SqlDbType.VarChar).Value = strfldProcessorCity
                scCommand.Parameters.Add("@fldProcessorState", SqlDbType.VarChar).Value = strfldProcessorState
                scCommand.Parameters.Add("@fldProcessorPostcode", SqlDbType.VarChar).Value = strfldProcessorPostcode
                scCommand.Parameters.Add("@fldProcessorTel", SqlDbType.VarChar).Value = strfldProcessorTel
                scCommand.Parameters.Add("@fldProcessorFax", SqlDbType.VarChar).Value = strfldProcessorFax
                scCommand.Parameters.Add("@fldProcessorEmail", SqlDbType.VarChar).Value = strfldProcessorEmail
                scCommand.Parameters.Add("@fldProcessorWeb", SqlDbType.VarChar).Value = strfldProcessorWeb
                scCommand.Parameters.Add("@fldProcessorABN", SqlDbType.VarChar).Value = strfldProcessorABN
                scCommand.Parameters.Add("@fldProcessorContact1", SqlDbType.VarChar).Value = strfldProcessorContact1
                scCommand.Parameters.Add("@fldProcessorContact2", SqlDbType.VarChar).Value = strfldProcessorContact2
                scCommand.Parameters.Add("@fldProcessorActive", SqlDbType.Bit).Value = blnfldProcessorActive


                ' Runs on the caller's connection. If that connection has a local transaction
                ' pending, SqlClient refuses to run this command, because no transaction is
                ' attached here; use the transactional overloads in that case.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProcessor.Update: Error updating record in table ""Processor"": " & ex.Message, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Row-based full update on a caller-owned, already open connection. It combines the value
    ''' source of the row overload with the connection handling of the overload above.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDbProcessor.clsDrProcessor)

        Try

            Const SQL As String = "UPDATE [Processor] " & _
                "SET [fldProcessorCode] = @fldProcessorCode, [fldProcessorName] = @fldProcessorName, [fldProcessorAddress] = @fldProcessorAddress, " & _
                    "[fldProcessorCity] = @fldProcessorCity, [fldProcessorState] = @fldProcessorState, [fldProcessorPostcode] = @fldProcessorPostcode, " & _
                    "[fldProcessorTel] = @fldProcessorTel, [fldProcessorFax] = @fldProcessorFax, [fldProcessorEmail] = @fldProcessorEmail, " & _
                    "[fldProcessorWeb] = @fldProcessorWeb, [fldProcessorABN] = @fldProcessorABN, [fldProcessorContact1] = @fldProcessorContact1, " & _
                    "[fldProcessorContact2] = @fldProcessorContact2, [fldProcessorActive] = @fldProcessorActive " & _
                "WHERE [fldProcessorID] = @fldProcessorID"

            Using scCommand As New SqlCommand(SQL, scConnection)
                scCommand.CommandTimeout = 30

                ' As in the self-connecting row overload, the key comes from the row. A row
                ' holding a changed or wrong ID would therefore update a different record.
                scCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorID)
                scCommand.Parameters.Add("@fldProcessorCode", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorCode)
                scCommand.Parameters.Add("@fldProcessorName", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorName)
                scCommand.Parameters.Add("@fldProcessorAddress", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorAddress)
                scCommand.Parameters.Add("@fldProcessorCity", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorCity)
                scCommand.Parameters.Add("@fldProcessorState", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorState)
                scCommand.Parameters.Add("@fldProcessorPostcode", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorPostcode)
                scCommand.Parameters.Add("@fldProcessorTel", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorTel)
                scCommand.Parameters.Add("@fldProcessorFax", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorFax)
                scCommand.Parameters.Add("@fldProcessorEmail", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorEmail)
                scCommand.Parameters.Add("@fldProcessorWeb", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorWeb)
                scCommand.Parameters.Add("@fldProcessorABN", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorABN)
                scCommand.Parameters.Add("@fldProcessorContact1", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorContact1)
                scCommand.Parameters.Add("@fldProcessorContact2", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorContact2)
                scCommand.Parameters.Add("@fldProcessorActive", SqlDbType.Bit).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorActive)


                ' No Close follows, because the connection belongs to the caller.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProcessor.Update: Error updating record in table ""Processor"": " & ex.Message, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Partial update on a caller-owned, already open connection. It builds the same kind of SET
    ''' clause from parameter names as the self-connecting partial overload, with the same rule that
    ''' every name must begin with @.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldProcessorID As Int64, ByVal ParamArray aspParams() As SqlParameter)

        Dim SQL As String
        Dim strParameters As New List(Of String)

        Try
            For Each Parameter As SqlParameter In aspParams
                If Not Parameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Parameter.ParameterName)
                strParameters.Add("[" & Parameter.ParameterName.TrimStart("@"c) & "] = " & Parameter.ParameterName)
            Next
            ' Example: a single @fldProcessorTel parameter gives "UPDATE [Processor] SET
            ' [fldProcessorTel] = @fldProcessorTel WHERE [fldProcessorID] = @fldProcessorID".
            SQL = "UPDATE [Processor] SET " & String.Join(", ", strParameters.ToArray) & " WHERE [fldProcessorID] = @fldProcessorID"

            Using scCommand As New SqlCommand(SQL, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
                ' The caller's parameters are attached after the key, exactly as in the
                ' self-connecting partial overload.
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProcessor.Update: Error updating record in table ""Processor"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Full-column update that runs inside the caller's transaction on the caller's open
    ''' connection. Commit and rollback are left entirely to the caller; a failure here is wrapped
    ''' and rethrown, and nothing is rolled back by this method.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction, _
                               ByVal lngfldProcessorID As Int64, _
                               ByVal strfldProcessorCode As String, _
                               ByVal strfldProcessorName As String, _
                               ByVal strfldProcessorAddress As String, _
                               ByVal strfldProcessorCity As String, _
                               ByVal strfldProcessorState As String, _
                               ByVal strfldProcessorPostcode As String, _
                               ByVal strfldProcessorTel As String, _
                               ByVal strfldProcessorFax As String, _
                               ByVal strfldProcessorEmail As String, _
                               ByVal strfldProcessorWeb As String, _
                               ByVal strfldProcessorABN As String, _
                               ByVal strfldProcessorContact1 As String, _
                               ByVal strfldProcessorContact2 As String, _
                               ByVal blnfldProcessorActive As Boolean)

        Try

            Const SQL As String = "UPDATE [Processor] " & _
                "SET [fldProcessorCode] = @fldProcessorCode, [fldProcessorName] = @fldProcessorName, [fldProcessorAddress] = @fldProcessorAddress, " & _
                    "[fldProcessorCity] = @fldProcessorCity, [fldProcessorState] = @fldProcessorState, [fldProcessorPostcode] = @fldProcessorPostcode, " & _
                    "[fldProcessorTel] = @fldProcessorTel, [fldProcessorFax] = @fldProcessorFax, [fldProcessorEmail] = @fldProcessorEmail, " & _
                    "[fldProcessorWeb] = @fldProcessorWeb, [fldProcessorABN] = @fldProcessorABN, [fldProcessorContact1] = @fldProcessorContact1, " & _
                    "[fldProcessorContact2] = @fldProcessorContact2, [fldProcessorActive] = @fldProcessorActive " & _
                "WHERE [fldProcessorID] = @fldProcessorID"

            ' Passing stTransaction enlists the command, which SqlClient requires whenever the
            ' connection has a local transaction in progress. The update then becomes visible to
            ' others only when the caller commits.
            Using scCommand As New SqlCommand(SQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
                scCommand.Parameters.Add("@fldProcessorCode", SqlDbType.VarChar).Value = strfldProcessorCode
                scCommand.Parameters.Add("@fldProcessorName", SqlDbType.VarChar).Value = strfldProcessorName
                scCommand.Parameters.Add("@fldProcessorAddress", SqlDbType.VarChar).Value = strfldProcessorAddress
                scCommand.Parameters.Add("@fldProcessorCity", SqlDbType.VarChar).Value = strfldProcessorCity
                scCommand.Parameters.Add("@fldProcessorState", SqlDbType.VarChar).Value = strfldProcessorState
                scCommand.Parameters.Add("@fldProcessorPostcode", SqlDbType.VarChar).Value = strfldProcessorPostcode
                scCommand.Parameters.Add("@fldProcessorTel", SqlDbType.VarChar).Value = strfldProcessorTel
                scCommand.Parameters.Add("@fldProcessorFax", SqlDbType.VarChar).Value = strfldProcessorFax
                scCommand.Parameters.Add("@fldProcessorEmail", SqlDbType.VarChar).Value = strfldProcessorEmail
                scCommand.Parameters.Add("@fldProcessorWeb", SqlDbType.VarChar).Value = strfldProcessorWeb
                scCommand.Parameters.Add("@fldProcessorABN", SqlDbType.VarChar).Value = strfldProcessorABN
                scCommand.Parameters.Add("@fldProcessorContact1", SqlDbType.VarChar).Value = strfldProcessorContact1
                scCommand.Parameters.Add("@fldProcessorContact2", SqlDbType.VarChar).Value = strfldProcessorContact2
                scCommand.Parameters.Add("@fldProcessorActive", SqlDbType.Bit).Value = blnfldProcessorActive


                ' If this fails, the transaction is left as it was for the caller to roll back.
                ' The ApplicationException only reports the failure.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The message is identical across all overloads, so the InnerException and the stack
            ' trace are the only ways to tell which overload failed.
            Throw New ApplicationException("clsDbProcessor.Update: Error updating record in table ""Processor"": " & ex.Message, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Row-based full update inside the caller's transaction. It reads values through the same
    ''' field-name constants as the other row overloads and leaves commit, rollback and connection
    ''' lifetime to the caller.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbProcessor.clsDrProcessor)

        Try

            Const SQL As String = "UPDATE [Processor] " & _
                "SET [fldProcessorCode] = @fldProcessorCode, [fldProcessorName] = @fldProcessorName, [fldProcessorAddress] = @fldProcessorAddress, " & _
                    "[fldProcessorCity] = @fldProcessorCity, [fldProcessorState] = @fldProcessorState, [fldProcessorPostcode] = @fldProcessorPostcode, " & _
                    "[fldProcessorTel] = @fldProcessorTel, [fldProcessorFax] = @fldProcessorFax, [fldProcessorEmail] = @fldProcessorEmail, " & _
                    "[fldProcessorWeb] = @fldProcessorWeb, [fldProcessorABN] = @fldProcessorABN, [fldProcessorContact1] = @fldProcessorContact1, " & _
                    "[fldProcessorContact2] = @fldProcessorContact2, [fldProcessorActive] = @fldProcessorActive " & _
                "WHERE [fldProcessorID] = @fldProcessorID"

            ' The command takes both the caller's connection and transaction, so this write
            ' commits or rolls back together with the caller's other work in that transaction.
            Using scCommand As New SqlCommand(SQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorID)
                scCommand.Parameters.Add("@fldProcessorCode", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorCode)
                scCommand.Parameters.Add("@fldProcessorName", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorName)
                scCommand.Parameters.Add("@fldProcessorAddress", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorAddress)
                scCommand.Parameters.Add("@fldProcessorCity", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorCity)
                scCommand.Parameters.Add("@fldProcessorState", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorState)
                scCommand.Parameters.Add("@fldProcessorPostcode", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorPostcode)
                scCommand.Parameters.Add("@fldProcessorTel", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorTel)
                scCommand.Parameters.Add("@fldProcessorFax", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorFax)
                scCommand.Parameters.Add("@fldProcessorEmail", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorEmail)
                scCommand.Parameters.Add("@fldProcessorWeb", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorWeb)
                scCommand.Parameters.Add("@fldProcessorABN", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorABN)
                scCommand.Parameters.Add("@fldProcessorContact1", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorContact1)
                scCommand.Parameters.Add("@fldProcessorContact2", SqlDbType.VarChar).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorContact2)
                scCommand.Parameters.Add("@fldProcessorActive", SqlDbType.Bit).Value = drRow.Item(clsDbProcessor.FieldNamefldProcessorActive)


                ' As in every overload here, the rows-affected count is ignored. Inside a
                ' transaction, updating no row does not stop the caller from committing.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Wrapping here does not end or roll back the transaction. The caller's handler still
            ' has to call Rollback on stTransaction.
            Throw New ApplicationException("clsDbProcessor.Update: Error updating record in table ""Processor"": " & ex.Message, ex)
        End Try


    End Sub

#End Region

End Class
