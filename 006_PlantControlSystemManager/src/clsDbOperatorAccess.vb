' Writes and reads rows of the OperatorAccess table, whose rows link an operator code to an access
' ID with a granted flag. Each operation comes in three forms: one opens and closes its own
' connection from Connection.PcsConnectionString, one runs on a caller-supplied connection, and
' one also enlists the caller's transaction. Values come either as typed arguments or from a
' clsDrOperatorAccess row read by column name through the FieldName constants. Every method wraps
' any failure in an ApplicationException whose message names the method and table, except
' ThreadAbortException, which is rethrown as is.
Option Strict On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbOperatorAccess

    ''' <summary>
    ''' Each column is described by a name constant and a SqlDbType constant; the name constants
    ''' index drRow in the row-based overloads, and the types match those given to the SQL
    ''' parameters below.
    ''' </summary>
    Public Const FieldNamefldOperatorCode As String = "fldOperatorCode"
    Public Const FieldTypefldOperatorCode As Data.SqlDbType = SqlDbType.SmallInt
    Public Const FieldNamefldAccessID As String = "fldAccessID"
    Public Const FieldTypefldAccessID As Data.SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldOperatorAccessGranted As String = "fldOperatorAccessGranted"
    Public Const FieldTypefldOperatorAccessGranted As Data.SqlDbType = SqlDbType.Bit

#Region "Insert"

    ''' <summary>
    ''' Self-contained insert: opens its own connection, writes one row from the three typed
    ''' arguments, and closes the connection before returning, so it cannot join a caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Insert(shtfldOperatorCode As Short, lngfldAccessID As Long, blnfldOperatorAccessGranted As Boolean)

        Try
            ' All three columns are written explicitly, so the table's key is whatever the caller
            ' supplies; nothing is generated by the server and read back.
            Const strSql As String = "INSERT INTO [OperatorAccess] " &
            "(" &
            "[fldOperatorCode]" &
            ", [fldAccessID]" &
            ", [fldOperatorAccessGranted]" &
            ") " &
            "VALUES (" &
            "@fldOperatorCode" &
            ", @fldAccessID" &
            ", @fldOperatorAccessGranted" &
            ")"
            ' The Using block disposes the connection even when ExecuteNonQuery throws, so no
            ' connection is left open on the failure path.
            Using cnDB As New SqlConnection(Connection.PcsConnectionString)
                cnDB.Open()
                Using cmdDB As New SqlCommand(strSql, cnDB)
                    ' Timeout is in seconds; a statement that runs longer raises a SqlException,
                    ' which the catch below wraps.
                    cmdDB.CommandTimeout = 30
                    cmdDB.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    cmdDB.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = lngfldAccessID
                    cmdDB.Parameters.Add("@fldOperatorAccessGranted", SqlDbType.Bit).Value = blnfldOperatorAccessGranted
                    cmdDB.ExecuteNonQuery()
                End Using
                ' Explicit close on the success path; on an exception the Using's dispose closes
                ' it instead.
                cnDB.Close()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped so callers see the original abort rather
            ' than an ApplicationException.
            Throw
        Catch Exp As Exception
            ' Any other error, SQL or otherwise, is wrapped with the method and table named in the
            ' message and the original kept as InnerException.
            Throw New ApplicationException("clsDbOperatorAccess.Insert: Error inserting record to table ""OperatorAccess"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Same insert as the typed overload, but the values are read from a clsDrOperatorAccess row by
    ''' the FieldName constants.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(drRow As clsDbOperatorAccess.clsDrOperatorAccess)

        Try
            Const strSql As String = "INSERT INTO [OperatorAccess] " &
            "(" &
            "[fldOperatorCode]" &
            ", [fldAccessID]" &
            ", [fldOperatorAccessGranted]" &
            ") " &
            "VALUES (" &
            "@fldOperatorCode" &
            ", @fldAccessID" &
            ", @fldOperatorAccessGranted" &
            ")"
            Using cnDB As New SqlConnection(Connection.PcsConnectionString)
                cnDB.Open()
                Using cmdDB As New SqlCommand(strSql, cnDB)
                    cmdDB.CommandTimeout = 30
                    ' The row indexer yields an Object, so a DBNull held in the row is passed to
                    ' the parameter unchanged and conversion to the declared SqlDbType happens
                    ' when the command runs.
                    cmdDB.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                    cmdDB.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = drRow(FieldNamefldAccessID)
                    cmdDB.Parameters.Add("@fldOperatorAccessGranted", SqlDbType.Bit).Value = drRow(FieldNamefldOperatorAccessGranted)
                    cmdDB.ExecuteNonQuery()
                End Using
                cnDB.Close()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            ' The message names Insert rather than InsertManualKeys, so a logged error reads the
            ' same for all insert overloads.
            Throw New ApplicationException("clsDbOperatorAccess.Insert: Error inserting record to table ""OperatorAccess"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open; this method neither opens nor
    ''' closes it, so the caller can batch several statements on one connection.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlClient.SqlConnection, shtfldOperatorCode As Short, lngfldAccessID As Long, blnfldOperatorAccessGranted As Boolean)

        Try
            Const strSql As String = "INSERT INTO [OperatorAccess] " &
            "(" &
            "[fldOperatorCode]" &
            ", [fldAccessID]" &
            ", [fldOperatorAccessGranted]" &
            ") " &
            "VALUES (" &
            "@fldOperatorCode" &
            ", @fldAccessID" &
            ", @fldOperatorAccessGranted" &
            ")"
            ' No transaction is attached here; if the caller's connection has a pending local
            ' transaction, ADO.NET rejects a command that lacks it, and the transaction overload
            ' must be used instead.
            Using cmdDB As New SqlCommand(strSql, scConnection)
                cmdDB.CommandTimeout = 30
                cmdDB.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                cmdDB.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = lngfldAccessID
                cmdDB.Parameters.Add("@fldOperatorAccessGranted", SqlDbType.Bit).Value = blnfldOperatorAccessGranted
                cmdDB.ExecuteNonQuery()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Insert: Error inserting record to table ""OperatorAccess"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based insert on a caller-owned, already-open connection; connection lifetime stays with
    ''' the caller.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlClient.SqlConnection, drRow As clsDbOperatorAccess.clsDrOperatorAccess)

        Try
            Const strSql As String = "INSERT INTO [OperatorAccess] " &
            "(" &
            "[fldOperatorCode]" &
            ", [fldAccessID]" &
            ", [fldOperatorAccessGranted]" &
            ") " &
            "VALUES (" &
            "@fldOperatorCode" &
            ", @fldAccessID" &
            ", @fldOperatorAccessGranted" &
            ")"
            Using cmdDB As New SqlCommand(strSql, scConnection)
                cmdDB.CommandTimeout = 30
                cmdDB.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                cmdDB.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = drRow(FieldNamefldAccessID)
                cmdDB.Parameters.Add("@fldOperatorAccessGranted", SqlDbType.Bit).Value = drRow(FieldNamefldOperatorAccessGranted)
                cmdDB.ExecuteNonQuery()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Insert: Error inserting record to table ""OperatorAccess"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts inside the caller's transaction, so the row is committed or rolled back with the
    ''' caller's other work; the transaction must belong to scConnection.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, shtfldOperatorCode As Short, lngfldAccessID As Long, blnfldOperatorAccessGranted As Boolean)

        Try
            Const strSql As String = "INSERT INTO [OperatorAccess] " &
            "(" &
            "[fldOperatorCode]" &
            ", [fldAccessID]" &
            ", [fldOperatorAccessGranted]" &
            ") " &
            "VALUES (" &
            "@fldOperatorCode" &
            ", @fldAccessID" &
            ", @fldOperatorAccessGranted" &
            ")"
            ' Passing the transaction to the command is what enlists the insert in it.
            Using cmdDB As New SqlCommand(strSql, scConnection, stTransaction)
                cmdDB.CommandTimeout = 30
                cmdDB.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                cmdDB.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = lngfldAccessID
                cmdDB.Parameters.Add("@fldOperatorAccessGranted", SqlDbType.Bit).Value = blnfldOperatorAccessGranted
                cmdDB.ExecuteNonQuery()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Insert: Error inserting record to table ""OperatorAccess"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based insert enlisted in the caller's transaction; values come from drRow exactly as in
    ''' the other row-based overloads.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, drRow As clsDbOperatorAccess.clsDrOperatorAccess)

        Try
            Const strSql As String = "INSERT INTO [OperatorAccess] " &
            "(" &
            "[fldOperatorCode]" &
            ", [fldAccessID]" &
            ", [fldOperatorAccessGranted]" &
            ") " &
            "VALUES (" &
            "@fldOperatorCode" &
            ", @fldAccessID" &
            ", @fldOperatorAccessGranted" &
            ")"
            Using cmdDB As New SqlCommand(strSql, scConnection, stTransaction)
                cmdDB.CommandTimeout = 30
                ' The key columns come from the row as well, so the caller must have set
                ' fldOperatorCode and fldAccessID before calling.
                cmdDB.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                cmdDB.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = drRow(FieldNamefldAccessID)
                cmdDB.Parameters.Add("@fldOperatorAccessGranted", SqlDbType.Bit).Value = drRow(FieldNamefldOperatorAccessGranted)
                cmdDB.ExecuteNonQuery()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Insert: Error inserting record to table ""OperatorAccess"": " & Exp.Message, Exp)
        End Try

    End Sub

#End Region

#Region "Update"

    ''' <summary>
    ''' Sets only the granted flag on the row whose composite key is the operator code plus access
    ''' ID; the key columns themselves are never changed.
    ''' </summary>
    Friend Shared Sub Update(shtfldOperatorCode As Short, lngfldAccessID As Long, blnfldOperatorAccessGranted As Boolean)

        Try
            ' Both key columns appear in the WHERE clause, so at most the rows matching that exact
            ' pair are touched.
            Const strSql As String = "UPDATE [OperatorAccess] SET " &
            "[fldOperatorAccessGranted] = @fldOperatorAccessGranted " &
            "WHERE [fldOperatorCode] = @fldOperatorCode " &
            "AND [fldAccessID] = @fldAccessID"
            Using cnDB As New SqlConnection(Connection.PcsConnectionString)
                cnDB.Open()
                Using cmdDB As New SqlCommand(strSql, cnDB)
                    cmdDB.CommandTimeout = 30
                    cmdDB.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    cmdDB.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = lngfldAccessID
                    cmdDB.Parameters.Add("@fldOperatorAccessGranted", SqlDbType.Bit).Value = blnfldOperatorAccessGranted
                    ' The rows-affected count is discarded: when no row matches the key, the
                    ' update changes nothing and no error is raised.
                    cmdDB.ExecuteNonQuery()
                End Using
                cnDB.Close()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Update: Error updating record in table ""OperatorAccess"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based update: the key pair and the new flag are all read from drRow, so the row's
    ''' current key values locate the record.
    ''' </summary>
    Friend Shared Sub Update(drRow As clsDbOperatorAccess.clsDrOperatorAccess)

        Try
            Const strSql As String = "UPDATE [OperatorAccess] SET " &
            "[fldOperatorAccessGranted] = @fldOperatorAccessGranted " &
            "WHERE [fldOperatorCode] = @fldOperatorCode " &
            "AND [fldAccessID] = @fldAccessID"
            Using cnDB As New SqlConnection(Connection.PcsConnectionString)
                cnDB.Open()
                Using cmdDB As New SqlCommand(strSql, cnDB)
                    cmdDB.CommandTimeout = 30
                    ' The key parameters are filled from the row's current values.
                    cmdDB.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                    cmdDB.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = drRow(FieldNamefldAccessID)
                    cmdDB.Parameters.Add("@fldOperatorAccessGranted", SqlDbType.Bit).Value = drRow(FieldNamefldOperatorAccessGranted)
                    cmdDB.ExecuteNonQuery()
                End Using
                cnDB.Close()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Update: Error updating record in table ""OperatorAccess"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Updates an arbitrary set of columns for one key pair, building the SET list from the names
    ''' of the supplied parameters; each parameter name must be the column name with a leading '@'.
    ''' </summary>
    Friend Shared Sub Update(shtfldOperatorCode As Short, lngfldAccessID As Long, ParamArray aspParams() As SqlParameter)

        'Create SET SQL statement
        Dim lstParamName As New List(Of String)
        Try
            ' Worked example: a parameter named "@fldOperatorAccessGranted" becomes
            ' "[fldOperatorAccessGranted] = @fldOperatorAccessGranted", and two such parameters
            ' are joined with ", " into the SET list.
            For Each objParam As SqlParameter In aspParams
                ' This check throws inside the Try, so the caller receives it wrapped in the outer
                ' ApplicationException with the Update prefix.
                If objParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' TrimStart strips every leading '@' to form the bracketed column name, while the
                ' placeholder keeps the name exactly as given.
                lstParamName.Add("[" & objParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next
            ' With no parameters supplied, the SET list is empty and the statement text is not
            ' valid SQL, so the server rejects it and the error surfaces as an
            ' ApplicationException.
            Dim strSql As String = "UPDATE [OperatorAccess] SET " &
            String.Join(", ", lstParamName.ToArray) &
            " WHERE [fldOperatorCode] = @fldOperatorCode" &
            " AND [fldAccessID] = @fldAccessID"
            Using cnDB As New SqlConnection(Connection.PcsConnectionString)
                cnDB.Open()
                Using cmdDB As New SqlCommand(strSql, cnDB)
                    cmdDB.CommandTimeout = 30
                    cmdDB.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    cmdDB.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = lngfldAccessID

                    ' The caller's parameters are added after the two key parameters and carry
                    ' their own types and values.
                    cmdDB.Parameters.AddRange(aspParams)

                    cmdDB.ExecuteNonQuery()
                End Using
                cnDB.Close()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            ' Validation failures and SQL errors both end up in this wrapper, with the original
            ' exception kept as InnerException.
            Throw New ApplicationException("clsDbOperatorAccess.Update: Error updating record in table ""OperatorAccess"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Flag-only update on a caller-owned, already-open connection; the connection is left open for
    ''' the caller.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, shtfldOperatorCode As Short, lngfldAccessID As Long, blnfldOperatorAccessGranted As Boolean)

        Try
            Const strSql As String = "UPDATE [OperatorAccess] SET " &
            "[fldOperatorAccessGranted] = @fldOperatorAccessGranted " &
            "WHERE [fldOperatorCode] = @fldOperatorCode " &
            "AND [fldAccessID] = @fldAccessID"
            Using cmdDB As New SqlCommand(strSql, scConnection)
                cmdDB.CommandTimeout = 30
                cmdDB.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                cmdDB.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = lngfldAccessID
                cmdDB.Parameters.Add("@fldOperatorAccessGranted", SqlDbType.Bit).Value = blnfldOperatorAccessGranted
                cmdDB.ExecuteNonQuery()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Update: Error updating record in table ""OperatorAccess"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based update on the caller's open connection, using the row's key and flag values.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, drRow As clsDbOperatorAccess.clsDrOperatorAccess)

        Try
            Const strSql As String = "UPDATE [OperatorAccess] SET " &
            "[fldOperatorAccessGranted] = @fldOperatorAccessGranted " &
            "WHERE [fldOperatorCode] = @fldOperatorCode " &
            "AND [fldAccessID] = @fldAccessID"
            Using cmdDB As New SqlCommand(strSql, scConnection)
                cmdDB.CommandTimeout = 30
                cmdDB.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                cmdDB.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = drRow(FieldNamefldAccessID)
                cmdDB.Parameters.Add("@fldOperatorAccessGranted", SqlDbType.Bit).Value = drRow(FieldNamefldOperatorAccessGranted)
                cmdDB.ExecuteNonQuery()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Update: Error updating record in table ""OperatorAccess"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Dynamic-column update on the caller's open connection; the SET list is built the same way as
    ''' in the self-contained overload.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, shtfldOperatorCode As Short, lngfldAccessID As Long, ParamArray aspParams() As SqlParameter)
        'Create SET SQL statement
        Dim lstParamName As New List(Of String)
        Try
            ' Names are validated and turned into column assignments before any command is
            ' created, so a bad name fails before anything reaches the server.
            For Each objParam As SqlParameter In aspParams
                If objParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                lstParamName.Add("[" & objParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next
            Dim strSql As String = "UPDATE [OperatorAccess] SET " &
            String.Join(", ", lstParamName.ToArray) &
            " WHERE [fldOperatorCode] = @fldOperatorCode" &
            " AND [fldAccessID] = @fldAccessID"
            Using cmdDB As New SqlCommand(strSql, scConnection)
                cmdDB.CommandTimeout = 30
                cmdDB.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                cmdDB.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = lngfldAccessID

                ' The key parameters are registered first and then the caller's parameters, all on
                ' the same command.
                cmdDB.Parameters.AddRange(aspParams)

                cmdDB.ExecuteNonQuery()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Update: Error updating record in table ""OperatorAccess"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Flag-only update enlisted in the caller's transaction, so it commits or rolls back with the
    ''' caller's other statements.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, shtfldOperatorCode As Short, lngfldAccessID As Long, blnfldOperatorAccessGranted As Boolean)

        Try
            Const strSql As String = "UPDATE [OperatorAccess] SET " &
            "[fldOperatorAccessGranted] = @fldOperatorAccessGranted " &
            "WHERE [fldOperatorCode] = @fldOperatorCode " &
            "AND [fldAccessID] = @fldAccessID"
            Using cmdDB As New SqlCommand(strSql, scConnection, stTransaction)
                cmdDB.CommandTimeout = 30
                cmdDB.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                cmdDB.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = lngfldAccessID
                cmdDB.Parameters.Add("@fldOperatorAccessGranted", SqlDbType.Bit).Value = blnfldOperatorAccessGranted
                cmdDB.ExecuteNonQuery()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Update: Error updating record in table ""OperatorAccess"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based update within the caller's transaction; drRow supplies both the key and the new
    ''' flag.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDbOperatorAccess.clsDrOperatorAccess)

        Try
            Const strSql As String = "UPDATE [OperatorAccess] SET " &
            "[fldOperatorAccessGranted] = @fldOperatorAccessGranted " &
            "WHERE [fldOperatorCode] = @fldOperatorCode " &
            "AND [fldAccessID] = @fldAccessID"
            Using cmdDB As New SqlCommand(strSql, scConnection, stTransaction)
                cmdDB.CommandTimeout = 30
                cmdDB.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                cmdDB.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = drRow(FieldNamefldAccessID)
                cmdDB.Parameters.Add("@fldOperatorAccessGranted", SqlDbType.Bit).Value = drRow(FieldNamefldOperatorAccessGranted)
                cmdDB.ExecuteNonQuery()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Update: Error updating record in table ""OperatorAccess"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Dynamic-column update within the caller's transaction; the same rule holds that each
    ''' parameter name is '@' plus a column name.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, shtfldOperatorCode As Short, lngfldAccessID As Long, ParamArray aspParams() As SqlParameter)

        'Create SET SQL statement
        Dim lstParamName As New List(Of String)
        Try
            For Each objParam As SqlParameter In aspParams
                If objParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                lstParamName.Add("[" & objParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next
            Dim strSql As String = "UPDATE [OperatorAccess] SET " &
            String.Join(", ", lstParamName.ToArray) &
            " WHERE [fldOperatorCode] = @fldOperatorCode" &
            " AND [fldAccessID] = @fldAccessID"
            ' The command is bound to both the connection and the transaction, which is required
            ' when the connection has a pending local transaction.
            Using cmdDB As New SqlCommand(strSql, scConnection, stTransaction)
                cmdDB.CommandTimeout = 30
                cmdDB.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                cmdDB.Parameters.Add("@fldAccessID", SqlDbType.BigInt).Value = lngfldAccessID

                cmdDB.Parameters.AddRange(aspParams)

                cmdDB.ExecuteNonQuery()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Update: Error updating record in table ""OperatorAccess"": " & Exp.Message, Exp)
        End Try

    End Sub

#End Region

#Region "GetDataRow"

    ''' <summary>
    ''' Reads the whole table into a typed clsDtOperatorAccess and returns its first row, or Nothing
    ''' when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDbOperatorAccess.clsDrOperatorAccess

        Dim drData As clsDbOperatorAccess.clsDrOperatorAccess = Nothing
        Try
            ' The query has no WHERE or ORDER BY, so every row is fetched and which row comes
            ' first is left to the server.
            Const strSql As String = "SELECT " &
            "[fldOperatorCode]" &
            ", [fldAccessID]" &
            ", [fldOperatorAccessGranted] " &
            "FROM [OperatorAccess]"


            Using cnDB As New SqlConnection(Connection.PcsConnectionString)
                cnDB.Open()


                Using cmdDB As New SqlCommand(strSql, cnDB)
                    cmdDB.CommandTimeout = 30

                    Using daDB As New SqlDataAdapter(cmdDB)
                        Using dtData As New clsDbOperatorAccess.clsDtOperatorAccess
                            ' Fill loads every returned row into the typed table before the first
                            ' one is picked.
                            daDB.Fill(dtData)
                            ' On an empty result drData keeps its initial Nothing, so callers must
                            ' test for Nothing before reading columns.
                            If dtData.Rows.Count > 0 Then
                                drData = CType(dtData.Rows(0), clsDbOperatorAccess.clsDrOperatorAccess)
                            End If
                        End Using
                    End Using
                End Using
                cnDB.Close()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbOperatorAccess.GetDataRow: Error retrieving data from table ""OperatorAccess"": " & Exp.Message, Exp)
        End Try
        ' The returned row is the one taken from the filled table inside the Using block; the
        ' table itself is disposed before this method returns.
        Return drData

    End Function
#End Region

End Class
