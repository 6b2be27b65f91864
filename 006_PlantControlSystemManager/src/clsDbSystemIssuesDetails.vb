' Writes rows of the SQL Server table SystemIssuesDetails through parameterized INSERT and UPDATE
' statements. Updates match a row by fldSystemIssuesID together with fldSystemIssuesDetailsDate,
' and fldSystemIssuesDetailsComments is the data column the fixed updates change. Each operation
' comes in three connection forms. One opens and closes its own connection from
' Connection.PcsConnectionString, one runs on a connection the caller has already opened, and one
' also joins the caller's transaction so several writes commit or roll back together. Values
' arrive either as typed arguments or from a clsDrSystemIssuesDetails row read through the field
' name constants.
Option Strict On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSystemIssuesDetails

#Region "   Field Name Constants"

    ''' <summary>
    ''' The row-based overloads use these column names as keys to read values out of a
    ''' clsDrSystemIssuesDetails row, so each name must match both a table column and an item name
    ''' of the row.
    ''' </summary>
    Public Const FieldNamefldSystemIssuesID As String = "fldSystemIssuesID"

    ''' <summary>
    ''' Together with fldSystemIssuesID this column forms the WHERE match of every Update, so it
    ''' acts as part of the row key rather than as editable data.
    ''' </summary>
    Public Const FieldNamefldSystemIssuesDetailsDate As String = "fldSystemIssuesDetailsDate"

    ''' <summary>
    ''' This is the only column the fixed Update statements write; the ParamArray Update overloads
    ''' can set whatever columns their parameters name.
    ''' </summary>
    Public Const FieldNamefldSystemIssuesDetailsComments As String = "fldSystemIssuesDetailsComments"

#End Region

#Region "   Field Length Constants"

#End Region

#Region "   Field Type Constants"

    ''' <summary>
    ''' These types mirror the SqlDbType literals written into each command below, but the commands
    ''' do not read them, so a change of column type has to be made in both places.
    ''' </summary>
    Public Const FieldTypefldSystemIssuesID As SqlDbType = SqlDbType.BigInt

    ''' <summary>
    ''' SQL Server datetime covers the years 1753 through 9999 at roughly 3 ms precision, so
    ''' DateTime.MinValue cannot be sent and finer ticks are rounded when written.
    ''' </summary>
    Public Const FieldTypefldSystemIssuesDetailsDate As SqlDbType = SqlDbType.DateTime

    ''' <summary>
    ''' VarChar is non-Unicode, so characters outside the column's code page are not stored as
    ''' entered.
    ''' </summary>
    Public Const FieldTypefldSystemIssuesDetailsComments As SqlDbType = SqlDbType.VarChar

#End Region

    ''' <summary>
    ''' Opens its own connection, inserts one row and closes it, so this write commits on its own
    ''' and cannot be grouped with other writes; the transaction overload exists for that. Any error
    ''' the server reports, such as a constraint violation, comes back as the wrapped
    ''' ApplicationException.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDetailsDate As DateTime, ByVal strfldSystemIssuesDetailsComments As String)
        Try
            Dim stSql As String

            ' The statement text is constant and every value travels as a parameter, so comments
            ' containing quotes are stored as typed instead of altering the SQL.
            stSql = "INSERT INTO [SystemIssuesDetails] " & _
                        "([fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]) " & _
                    "VALUES " & _
                        "(@fldSystemIssuesID, @fldSystemIssuesDetailsDate, @fldSystemIssuesDetailsComments)"

            ' Using disposes the connection and returns it to the pool even when the insert
            ' throws; the explicit Close below only runs on the success path.
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()

                Using cmDb As New SqlCommand(stSql, cnDb)
                    ' The timeout is in seconds. A statement still running after 30 s is
                    ' cancelled, and the timeout error is wrapped like any other failure.
                    cmDb.CommandTimeout = 30

                    ' Each name must match a placeholder in stSql exactly. The declared SqlDbType
                    ' fixes how the server receives each value instead of letting it be inferred
                    ' from the .NET type.
                    cmDb.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = lngfldSystemIssuesID
                    cmDb.Parameters.Add("@fldSystemIssuesDetailsDate", SqlDbType.DateTime).Value = dtfldSystemIssuesDetailsDate
                    cmDb.Parameters.Add("@fldSystemIssuesDetailsComments", SqlDbType.VarChar).Value = strfldSystemIssuesDetailsComments

                    cmDb.ExecuteNonQuery()

                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not hidden inside an
            ' ApplicationException. Every other exception is wrapped, with the method and table in
            ' the message and the original kept as InnerException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.Insert: Error inserting record to table ""SystemIssuesDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the same insert as the typed overload, but all three values, key included, come from
    ''' the row through the field name constants. The caller must therefore fill fldSystemIssuesID
    ''' and the date in the row before calling.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrSystemIssuesDetails)
        Try
            Dim stSql As String

            stSql = "INSERT INTO [SystemIssuesDetails] " & _
                        "([fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]) " & _
                    "VALUES " & _
                        "(@fldSystemIssuesID, @fldSystemIssuesDetailsDate, @fldSystemIssuesDetailsComments)"

            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()

                Using cmDb As New SqlCommand(stSql, cnDb)
                    cmDb.CommandTimeout = 30

                    ' Whatever Item returns is assigned as the parameter value and converted to
                    ' the declared SqlDbType only when the command executes. A row value of the
                    ' wrong kind therefore fails inside ExecuteNonQuery and is reported through
                    ' the wrapped exception.
                    cmDb.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldSystemIssuesID)
                    cmDb.Parameters.Add("@fldSystemIssuesDetailsDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldSystemIssuesDetailsDate)
                    cmDb.Parameters.Add("@fldSystemIssuesDetailsComments", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSystemIssuesDetailsComments)

                    cmDb.ExecuteNonQuery()

                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.Insert: Error inserting record to table ""SystemIssuesDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open; this method neither opens nor
    ''' closes it. SqlClient refuses a command without a transaction on a connection that has a
    ''' pending local transaction, so in that case use the overload that takes the transaction.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDetailsDate As DateTime, ByVal strfldSystemIssuesDetailsComments As String)
        Try
            Dim stSql As String

            stSql = "INSERT INTO [SystemIssuesDetails] " & _
                        "([fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]) " & _
                    "VALUES " & _
                        "(@fldSystemIssuesID, @fldSystemIssuesDetailsDate, @fldSystemIssuesDetailsComments)"

            ' Only the command is disposed here; the connection stays with the caller for further
            ' work.
            Using cmDb As New SqlCommand(stSql, scConnection)
                cmDb.CommandTimeout = 30

                cmDb.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = lngfldSystemIssuesID
                cmDb.Parameters.Add("@fldSystemIssuesDetailsDate", SqlDbType.DateTime).Value = dtfldSystemIssuesDetailsDate
                cmDb.Parameters.Add("@fldSystemIssuesDetailsComments", SqlDbType.VarChar).Value = strfldSystemIssuesDetailsComments

                cmDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.Insert: Error inserting record to table ""SystemIssuesDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based insert on the caller's open connection; the caller keeps control of the
    ''' connection's lifetime, as with the typed overload above.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrSystemIssuesDetails)
        Try
            Dim stSql As String

            stSql = "INSERT INTO [SystemIssuesDetails] " & _
                        "([fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]) " & _
                    "VALUES " & _
                        "(@fldSystemIssuesID, @fldSystemIssuesDetailsDate, @fldSystemIssuesDetailsComments)"

            Using cmDb As New SqlCommand(stSql, scConnection)
                cmDb.CommandTimeout = 30

                cmDb.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldSystemIssuesID)
                cmDb.Parameters.Add("@fldSystemIssuesDetailsDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldSystemIssuesDetailsDate)
                cmDb.Parameters.Add("@fldSystemIssuesDetailsComments", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSystemIssuesDetailsComments)

                cmDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.Insert: Error inserting record to table ""SystemIssuesDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts inside the caller's transaction, so the row becomes permanent only when the caller
    ''' commits and is removed again on rollback. The transaction must belong to scConnection,
    ''' because SqlClient rejects a transaction taken from another connection.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDetailsDate As DateTime, ByVal strfldSystemIssuesDetailsComments As String)
        Try
            Dim stSql As String

            stSql = "INSERT INTO [SystemIssuesDetails] " & _
                        "([fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]) " & _
                    "VALUES " & _
                        "(@fldSystemIssuesID, @fldSystemIssuesDetailsDate, @fldSystemIssuesDetailsComments)"

            ' Passing the transaction to the command is what enlists it; without it, a command on
            ' this connection would fail while the transaction is open.
            Using cmDb As New SqlCommand(stSql, scConnection, stTransaction)
                cmDb.CommandTimeout = 30

                cmDb.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = lngfldSystemIssuesID
                cmDb.Parameters.Add("@fldSystemIssuesDetailsDate", SqlDbType.DateTime).Value = dtfldSystemIssuesDetailsDate
                cmDb.Parameters.Add("@fldSystemIssuesDetailsComments", SqlDbType.VarChar).Value = strfldSystemIssuesDetailsComments

                cmDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapping the error does not roll back the transaction; after a failure the caller
            ' decides whether to roll back or continue.
            Throw New ApplicationException("clsDbSystemIssuesDetails.Insert: Error inserting record to table ""SystemIssuesDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Transactional form of the row-based insert; the row supplies the key and the date, and
    ''' commit or rollback is left to the caller.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrSystemIssuesDetails)
        Try
            Dim stSql As String

            stSql = "INSERT INTO [SystemIssuesDetails] " & _
                        "([fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]) " & _
                    "VALUES " & _
                        "(@fldSystemIssuesID, @fldSystemIssuesDetailsDate, @fldSystemIssuesDetailsComments)"

            Using cmDb As New SqlCommand(stSql, scConnection, stTransaction)
                cmDb.CommandTimeout = 30

                cmDb.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldSystemIssuesID)
                cmDb.Parameters.Add("@fldSystemIssuesDetailsDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldSystemIssuesDetailsDate)
                cmDb.Parameters.Add("@fldSystemIssuesDetailsComments", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSystemIssuesDetailsComments)

                cmDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.Insert: Error inserting record to table ""SystemIssuesDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Changes only the comments of rows whose fldSystemIssuesID and fldSystemIssuesDetailsDate
    ''' both equal the arguments. The row count from ExecuteNonQuery is discarded. A key pair that
    ''' matches nothing completes without error and changes nothing, and one that matches several
    ''' rows changes them all.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDetailsDate As DateTime, ByVal strfldSystemIssuesDetailsComments As String)
        Try
            Dim stSql As String

            ' ID and date appear only in the WHERE clause, so this statement cannot move a detail
            ' to another issue or date. The date must equal the stored value, so pass a value read
            ' back from the table rather than a newly built time.
            stSql = "UPDATE [SystemIssuesDetails] SET " & _
                        "[fldSystemIssuesDetailsComments] = @fldSystemIssuesDetailsComments " & _
                    "WHERE [fldSystemIssuesID] = @fldSystemIssuesID" & _
                        " AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()

                Using cmDb As New SqlCommand(stSql, cnDb)
                    cmDb.CommandTimeout = 30

                    cmDb.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = lngfldSystemIssuesID
                    cmDb.Parameters.Add("@fldSystemIssuesDetailsDate", SqlDbType.DateTime).Value = dtfldSystemIssuesDetailsDate
                    cmDb.Parameters.Add("@fldSystemIssuesDetailsComments", SqlDbType.VarChar).Value = strfldSystemIssuesDetailsComments

                    cmDb.ExecuteNonQuery()

                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names Update, so a caller can tell an update failure from an insert
            ' failure by its text alone.
            Throw New ApplicationException("clsDbSystemIssuesDetails.Update: Error updating record in table ""SystemIssuesDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based update: the row supplies the key pair for the WHERE clause and the new comments,
    ''' all read through the field name constants.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrSystemIssuesDetails)
        Try
            Dim stSql As String

            stSql = "UPDATE [SystemIssuesDetails] SET " & _
                        "[fldSystemIssuesDetailsComments] = @fldSystemIssuesDetailsComments " & _
                    "WHERE [fldSystemIssuesID] = @fldSystemIssuesID" & _
                        " AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()

                Using cmDb As New SqlCommand(stSql, cnDb)
                    cmDb.CommandTimeout = 30

                    cmDb.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldSystemIssuesID)
                    cmDb.Parameters.Add("@fldSystemIssuesDetailsDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldSystemIssuesDetailsDate)
                    cmDb.Parameters.Add("@fldSystemIssuesDetailsComments", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSystemIssuesDetailsComments)

                    cmDb.ExecuteNonQuery()

                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.Update: Error updating record in table ""SystemIssuesDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates any chosen set of columns in the rows matched by ID and date, building the SET list
    ''' from the caller's parameters. Each parameter name, without its leading '@', becomes the
    ''' column name, so every name must be an existing column. The value and type sent come from the
    ''' parameter itself.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDetailsDate As DateTime, ByVal ParamArray aspParams() As SqlParameter)
        Dim stSql As String
        Dim lstCommand As New List(Of String)

        Try
            ' Ensure parameter names start with @.
            For Each param As SqlParameter In aspParams
                ' The check runs before any connection is opened. Its ApplicationException is
                ' caught by the handler below and wrapped again, so callers see it behind the
                ' Update error prefix.
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If

                ' Example: a parameter named "@fldSystemIssuesDetailsComments" yields
                ' "[fldSystemIssuesDetailsComments] = @fldSystemIssuesDetailsComments". TrimStart
                ' removes every leading '@', not just the first.
                lstCommand.Add("[" & param.ParameterName.TrimStart("@"c) & "] = " & param.ParameterName)
            Next

            ' Items are joined with ", ", so two parameters give "SET [colA] = @colA, [colB] =
            ' @colB WHERE ...". With no parameters the SET list is empty, the server rejects the
            ' statement, and the error comes back wrapped.
            stSql = "UPDATE [SystemIssuesDetails] SET " & _
                        String.Join(", ", lstCommand.ToArray()) & " " & _
                    "WHERE [fldSystemIssuesID] = @fldSystemIssuesID" & _
                        " AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()

                Using cmDb As New SqlCommand(stSql, cnDb)
                    cmDb.CommandTimeout = 30

                    ' The names @fldSystemIssuesID and @fldSystemIssuesDetailsDate are already
                    ' used for the WHERE clause, so they should not also appear among aspParams.
                    cmDb.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = lngfldSystemIssuesID
                    cmDb.Parameters.Add("@fldSystemIssuesDetailsDate", SqlDbType.DateTime).Value = dtfldSystemIssuesDetailsDate

                    ' AddRange attaches the caller's SqlParameter objects, so their types, sizes
                    ' and values are sent exactly as the caller set them.
                    cmDb.Parameters.AddRange(aspParams)

                    cmDb.ExecuteNonQuery()

                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.Update: Error updating record in table ""SystemIssuesDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Typed update on the caller's open connection. No transaction is attached, so it cannot be
    ''' used while that connection has a pending local transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDetailsDate As DateTime, ByVal strfldSystemIssuesDetailsComments As String)
        Try
            Dim stSql As String

            stSql = "UPDATE [SystemIssuesDetails] SET " & _
                        "[fldSystemIssuesDetailsComments] = @fldSystemIssuesDetailsComments " & _
                    "WHERE [fldSystemIssuesID] = @fldSystemIssuesID" & _
                        " AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

            Using cmDb As New SqlCommand(stSql, scConnection)
                cmDb.CommandTimeout = 30

                cmDb.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = lngfldSystemIssuesID
                cmDb.Parameters.Add("@fldSystemIssuesDetailsDate", SqlDbType.DateTime).Value = dtfldSystemIssuesDetailsDate
                cmDb.Parameters.Add("@fldSystemIssuesDetailsComments", SqlDbType.VarChar).Value = strfldSystemIssuesDetailsComments

                cmDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.Update: Error updating record in table ""SystemIssuesDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based update on the caller's connection; the row's key and date select the target and
    ''' only its comments are written.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrSystemIssuesDetails)
        Try
            Dim stSql As String

            stSql = "UPDATE [SystemIssuesDetails] SET " & _
                        "[fldSystemIssuesDetailsComments] = @fldSystemIssuesDetailsComments " & _
                    "WHERE [fldSystemIssuesID] = @fldSystemIssuesID" & _
                        " AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

            Using cmDb As New SqlCommand(stSql, scConnection)
                cmDb.CommandTimeout = 30

                cmDb.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldSystemIssuesID)
                cmDb.Parameters.Add("@fldSystemIssuesDetailsDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldSystemIssuesDetailsDate)
                cmDb.Parameters.Add("@fldSystemIssuesDetailsComments", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSystemIssuesDetailsComments)

                cmDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.Update: Error updating record in table ""SystemIssuesDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Column-list update on the caller's open connection; the SET list is built as in the
    ''' self-connecting overload and the same leading '@' rule applies.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDetailsDate As DateTime, ByVal ParamArray aspParams() As SqlParameter)
        Dim stSql As String
        Dim lstCommand As New List(Of String)

        Try
            ' Ensure parameter names start with @.
            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If

                lstCommand.Add("[" & param.ParameterName.TrimStart("@"c) & "] = " & param.ParameterName)
            Next

            stSql = "UPDATE [SystemIssuesDetails] SET " & _
                        String.Join(", ", lstCommand.ToArray()) & " " & _
                    "WHERE [fldSystemIssuesID] = @fldSystemIssuesID" & _
                        " AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

            Using cmDb As New SqlCommand(stSql, scConnection)
                cmDb.CommandTimeout = 30

                cmDb.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = lngfldSystemIssuesID
                cmDb.Parameters.Add("@fldSystemIssuesDetailsDate", SqlDbType.DateTime).Value = dtfldSystemIssuesDetailsDate

                ' The key parameters come before the caller's in the collection. SqlClient binds
                ' parameters by name, so this order does not affect the statement.
                cmDb.Parameters.AddRange(aspParams)

                cmDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.Update: Error updating record in table ""SystemIssuesDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Typed update inside the caller's transaction; a rollback by the caller restores the previous
    ''' comments.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDetailsDate As DateTime, ByVal strfldSystemIssuesDetailsComments As String)
        Try
            Dim stSql As String

            stSql = "UPDATE [SystemIssuesDetails] SET " & _
                        "[fldSystemIssuesDetailsComments] = @fldSystemIssuesDetailsComments " & _
                    "WHERE [fldSystemIssuesID] = @fldSystemIssuesID" & _
                        " AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

            Using cmDb As New SqlCommand(stSql, scConnection, stTransaction)
                cmDb.CommandTimeout = 30

                cmDb.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = lngfldSystemIssuesID
                cmDb.Parameters.Add("@fldSystemIssuesDetailsDate", SqlDbType.DateTime).Value = dtfldSystemIssuesDetailsDate
                cmDb.Parameters.Add("@fldSystemIssuesDetailsComments", SqlDbType.VarChar).Value = strfldSystemIssuesDetailsComments

                cmDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.Update: Error updating record in table ""SystemIssuesDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based transactional update; as with the other row overloads, the key and date must
    ''' already be set on the row.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrSystemIssuesDetails)
        Try
            Dim stSql As String

            stSql = "UPDATE [SystemIssuesDetails] SET " & _
                        "[fldSystemIssuesDetailsComments] = @fldSystemIssuesDetailsComments " & _
                    "WHERE [fldSystemIssuesID] = @fldSystemIssuesID" & _
                        " AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

            Using cmDb As New SqlCommand(stSql, scConnection, stTransaction)
                cmDb.CommandTimeout = 30

                cmDb.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldSystemIssuesID)
                cmDb.Parameters.Add("@fldSystemIssuesDetailsDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldSystemIssuesDetailsDate)
                cmDb.Parameters.Add("@fldSystemIssuesDetailsComments", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSystemIssuesDetailsComments)

                cmDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.Update: Error updating record in table ""SystemIssuesDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Column-list update inside the caller's transaction, so column changes built this way can
    ''' commit together with inserts made through the transactional Insert overloads.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDetailsDate As DateTime, ByVal ParamArray aspParams() As SqlParameter)
        Dim stSql As String
        Dim lstCommand As New List(Of String)

        Try
            ' Ensure parameter names start with @.
            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If

                lstCommand.Add("[" & param.ParameterName.TrimStart("@"c) & "] = " & param.ParameterName)
            Next

            stSql = "UPDATE [SystemIssuesDetails] SET " & _
                        String.Join(", ", lstCommand.ToArray()) & " " & _
                    "WHERE [fldSystemIssuesID] = @fldSystemIssuesID" & _
                        " AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

            ' The command runs within the caller's transaction, so this update is undone if the
            ' caller rolls back.
            Using cmDb As New SqlCommand(stSql, scConnection, stTransaction)
                cmDb.CommandTimeout = 30

                cmDb.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = lngfldSystemIssuesID
                cmDb.Parameters.Add("@fldSystemIssuesDetailsDate", SqlDbType.DateTime).Value = dtfldSystemIssuesDetailsDate

                cmDb.Parameters.AddRange(aspParams)

                cmDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.Update: Error updating record in table ""SystemIssuesDetails"": " & ex.Message, ex)
        End Try
    End Sub

End Class
