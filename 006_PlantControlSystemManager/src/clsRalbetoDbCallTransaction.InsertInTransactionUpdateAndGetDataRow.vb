Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCallTransaction
#Region "Table & field name constants"
#End Region
#Region "INSERT Functions"
    ''' <summary>
    ''' Inserts with the key supplied by the caller: CallTransactionID is written from the row like
    ''' any other column. It runs on the caller's connection and transaction, and the connection
    ''' must already be open. Nothing is closed, committed or rolled back here, so that stays with
    ''' the caller. Row values that are DBNull are written as NULL.
    ''' </summary>
    Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrCallTransaction)
        ' strSQLFields and strSQLValues are built in step, one pair of lines per column, so the
        ' n-th bracketed field lines up with the n-th placeholder. Adding or removing a column
        ' means changing both lists and adding or removing the matching parameter further down.
        Dim strSQL As String
        Dim strSQLFields As String
        Dim strSQLValues As String
        Try
            strSQLFields = String.Empty
            strSQLValues = String.Empty
            ' The field is the constant in square brackets, and the placeholder is the same
            ' constant with "@" in front. Because both come from one constant, column name and
            ' parameter name agree, and that is what lets the parameters added below bind by name.
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID & "], "
            strSQLValues += "@" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallDate & "], "
            strSQLValues += "@" & clsRalbetoDbCallTransaction.FieldNameCallDate & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallCompleted & "], "
            strSQLValues += "@" & clsRalbetoDbCallTransaction.FieldNameCallCompleted & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallNote & "], "
            strSQLValues += "@" & clsRalbetoDbCallTransaction.FieldNameCallNote & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallOrder & "], "
            strSQLValues += "@" & clsRalbetoDbCallTransaction.FieldNameCallOrder & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameEmployeeID & "], "
            strSQLValues += "@" & clsRalbetoDbCallTransaction.FieldNameEmployeeID & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID & "], "
            ' The last column gets the trailing ", " like every other one. The trimming step below
            ' removes it, so no entry has to be treated as the final one.
            strSQLValues += "@" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID & ", "
            'Remove any leftover commas
            If strSQLFields IsNot String.Empty Then strSQLFields = strSQLFields.Remove(strSQLFields.LastIndexOf(","c))
            ' Remove(LastIndexOf) drops everything from the last comma to the end, so both the
            ' comma and the space go: "@A, @B, " becomes "@A, @B". Every column line above runs
            ' unconditionally, so neither list reaches this point empty.
            If strSQLValues IsNot String.Empty Then strSQLValues = strSQLValues.Remove(strSQLValues.LastIndexOf(","c))
            'Create the insert statement
            strSQL = "INSERT INTO [CallTransaction] (" & strSQLFields & ") VALUES (" & strSQLValues & ")"
            ' The command carries the caller's transaction. If a local transaction is pending on
            ' the connection, ADO.NET requires the command to name that same transaction. A closed
            ' connection fails at ExecuteNonQuery. Either failure is wrapped by the catch below.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Commands give up after 15 seconds rather than the ADO.NET default of 30. A
                ' timeout arrives as a SqlException and is wrapped like any other failure.
                scCommand.CommandTimeout = 15
                ' Each value is read from the row by column name and set as an object, so the
                ' declared SqlDbType decides how it is converted: Int for the three IDs, DateTime
                ' for the date, Bit for the two flags and VarChar for the note. A value that
                ' cannot be converted fails when ExecuteNonQuery runs, not when it is assigned.
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID, SqlDbType.Int).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCallTransactionID)
                ' A CallDate below the SQL datetime range, such as an unset DateTime.MinValue, is
                ' rejected when the command runs. The datetime type stores time only in steps of
                ' about three milliseconds, so a value read back can differ in its last digits.
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallDate, SqlDbType.DateTime).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCallDate)
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallCompleted, SqlDbType.Bit).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCallCompleted)
                ' No size is given, so ADO.NET takes the size from the length of the value. The
                ' text is sent as non-Unicode, so characters outside the server's code page may
                ' not survive unchanged.
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallNote, SqlDbType.VarChar).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCallNote)
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallOrder, SqlDbType.Bit).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCallOrder)
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameEmployeeID, SqlDbType.Int).Value = drRow(clsRalbetoDbCallTransaction.FieldNameEmployeeID)
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID, SqlDbType.Int).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCompanyContactID)
                ' The affected-row count is not used. When stTransaction is set, the new row
                ' becomes permanent only when the caller commits, and a rollback by the caller
                ' removes it again.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Catch clauses are tested in order, so this one must stay above the general catch. It
            ' passes a thread abort on unchanged instead of letting it be wrapped in an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is copied into the
            ' new one after the method and table prefix.
            Throw New System.ApplicationException("clsRalbetoDbCallTransaction.Insert: Error inserting record to table ""CallTransaction"": " & ex.Message, ex)
        End Try
    End Sub
#End Region
#Region "UPDATE functions (standalone connection)"
    ''' <summary>
    ''' Overwrites all six data columns of the record whose key equals intCallTransactionID, on a
    ''' connection opened and closed here. A key with no matching row changes nothing and raises no
    ''' error, because the affected-row count from ExecuteNonQuery is not checked.
    ''' </summary>
    Friend Shared Sub Update(ByVal intCallTransactionID As Integer, ByVal dtCallDate As DateTime, ByVal blnCallCompleted As Boolean, ByVal strCallNote As String, ByVal blnCallOrder As Boolean, ByVal intEmployeeID As Integer, ByVal intCompanyContactID As Integer)
        ' Six assignments of the form "[Column] = @Column" are appended, each followed by ", ", in
        ' the same build-then-trim pattern as the insert.
        Dim strSQL As String
        Dim strSQLFields As String
        Try
            strSQLFields = String.Empty
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallDate & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallDate & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallCompleted & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallCompleted & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallNote & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallNote & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallOrder & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallOrder & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameEmployeeID & "] = @" & clsRalbetoDbCallTransaction.FieldNameEmployeeID & ", "
            ' After the trim, the list ends with "= @CompanyContactID" and no comma, ready to be
            ' followed by " WHERE".
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID & "] = @" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID & ", "
            'Remove any leftover commas
            If strSQLFields IsNot String.Empty Then strSQLFields = strSQLFields.Remove(strSQLFields.LastIndexOf(","c))
            ' The key appears only in the WHERE clause and never in the SET list, so no Update
            ' overload can change a record's key.
            strSQL = "UPDATE [CallTransaction] SET " & strSQLFields & " WHERE [" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID
            ' A fresh connection is opened for every call, so this update runs in its own
            ' autocommit scope and is committed as soon as ExecuteNonQuery returns. It cannot join
            ' a transaction the caller already holds; the overloads that take scConnection and
            ' stTransaction exist for that.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' Open is inside the Using block, so a failure to open still disposes the
                ' connection. The error, for example an unreachable server, arrives wrapped by the
                ' catch below.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The parameters are added in a different order from the placeholders in the
                    ' statement text. SQL Server binds them by name, so adding the key first has
                    ' no effect.
                    scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID, SqlDbType.Int).Value = intCallTransactionID
                    ' dtCallDate, blnCallCompleted and the two ID arguments are value types, so
                    ' this overload cannot write NULL into those columns. The row-based overload
                    ' can, by passing DBNull.
                    scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallDate, SqlDbType.DateTime).Value = dtCallDate
                    ' The Boolean is sent as a Bit: 1 for True and 0 for False.
                    scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallCompleted, SqlDbType.Bit).Value = blnCallCompleted
                    ' strCallNote must not be Nothing, in this and every overload that takes it. A
                    ' parameter whose Value is Nothing is not sent, and the server then reports it
                    ' as missing. An empty note has to be passed as an empty string.
                    scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallNote, SqlDbType.VarChar).Value = strCallNote
                    scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallOrder, SqlDbType.Bit).Value = blnCallOrder
                    ' The IDs are written exactly as given. Nothing here checks that they refer to
                    ' existing records, and 0 is sent as 0, not as NULL.
                    scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameEmployeeID, SqlDbType.Int).Value = intEmployeeID
                    scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID, SqlDbType.Int).Value = intCompanyContactID
                    ' When a record with this key exists, all six data columns are replaced,
                    ' including any the caller did not mean to change. Use the ParamArray overload
                    ' to write only some columns.
                    scCommand.ExecuteNonQuery()
                End Using
                ' Close returns the connection to the pool right away. The Using block still
                ' closes it if an exception is thrown first.
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Because the SqlException is kept as InnerException, a caller that catches
            ' ApplicationException can still reach the server error number through it.
            Throw New System.ApplicationException("clsRalbetoDbCallTransaction.Update: Error updating record in table ""CallTransaction"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' The same full update, with every value, including the key, read from the row's columns.
    ''' DBNull values are written as NULL.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrCallTransaction)
        ' Builds the same statement as the typed overload. Only the source of the values is
        ' different.
        Dim strSQL As String
        Dim strSQLFields As String
        Try
            strSQLFields = String.Empty
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallDate & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallDate & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallCompleted & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallCompleted & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallNote & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallNote & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallOrder & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallOrder & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameEmployeeID & "] = @" & clsRalbetoDbCallTransaction.FieldNameEmployeeID & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID & "] = @" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID & ", "
            'Remove any leftover commas
            If strSQLFields IsNot String.Empty Then strSQLFields = strSQLFields.Remove(strSQLFields.LastIndexOf(","c))
            ' The row's RowState is not checked. An Unchanged row is written in exactly the same
            ' way as a Modified one.
            strSQL = "UPDATE [CallTransaction] SET " & strSQLFields & " WHERE [" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' If the row's key column holds DBNull, the WHERE clause compares with NULL.
                    ' Under standard NULL comparison that matches no record, so nothing is updated
                    ' and no error is raised.
                    scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID, SqlDbType.Int).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCallTransactionID)
                    scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallDate, SqlDbType.DateTime).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCallDate)
                    scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallCompleted, SqlDbType.Bit).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCallCompleted)
                    ' A DBNull note sets CallNote to NULL. The typed overload cannot do this,
                    ' because it always passes a string.
                    scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallNote, SqlDbType.VarChar).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCallNote)
                    scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallOrder, SqlDbType.Bit).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCallOrder)
                    scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameEmployeeID, SqlDbType.Int).Value = drRow(clsRalbetoDbCallTransaction.FieldNameEmployeeID)
                    scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID, SqlDbType.Int).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCompanyContactID)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCallTransaction.Update: Error updating record in table ""CallTransaction"": " & ex.Message, ex)
        End Try
    End Sub
    Friend Shared Sub Update(ByVal intCallTransactionID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim strSQLFields As String
        ' aList collects one assignment per parameter, in the order of the arguments. It stays
        ' empty when no parameters are passed.
        Dim aList As New List(Of String)
        Try
            strSQLFields = String.Empty
            For Each prmItem As SqlParameter In aspParams
                ' The "@" check matters because the column name is made by stripping it. This
                ' exception is raised inside the Try, so the caller receives it wrapped in a
                ' second ApplicationException.
                If Not prmItem.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + prmItem.ParameterName)
                ' The column name is taken directly from the parameter name and placed in
                ' brackets, so it must match a real column exactly. An unknown name is caught only
                ' by the server, as an invalid column name.
                aList.Add("[" & prmItem.ParameterName.TrimStart("@"c) & "] = " & prmItem.ParameterName)
            Next
            ' Join puts separators only between items, so nothing needs stripping. Two parameters
            ' give "[CallDate] = @CallDate, [CallNote] = @CallNote".
            strSQLFields = String.Join(", ", aList.ToArray)
            ' At least one parameter is required. With none, the SET list is empty, the server
            ' rejects the statement, and the error arrives wrapped by the catch below.
            strSQL = "UPDATE [CallTransaction] SET " & strSQLFields & " WHERE [" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' Open can wait as long as the Connect Timeout in the connection string allows.
                ' That limit is separate from the 15-second CommandTimeout set on the command.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The method adds the key parameter itself, so callers pass only the columns
                    ' they want to change.
                    scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID, SqlDbType.Int).Value = intCallTransactionID
                    ' The caller's parameters are added after the key parameter. SQL Server binds
                    ' them by name, so their order does not matter.
                    scCommand.Parameters.AddRange(aspParams)
                    ' After AddRange, the caller's SqlParameter objects belong to this command's
                    ' collection. ADO.NET refuses to add a parameter that another collection
                    ' already holds, so these objects should not be passed to a second call.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCallTransaction.Update: Error updating record in table ""CallTransaction"": " & ex.Message, ex)
        End Try
    End Sub
#End Region
#Region "UPDATE functions (shared connection)"
    ''' <summary>
    ''' Shared-connection overloads: the caller passes an already open connection, which stays open
    ''' afterwards. No transaction is attached to the command. When a local transaction is pending
    ''' on that connection, ADO.NET refuses to run the command, so use the shared-transaction
    ''' overloads then.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intCallTransactionID As Integer, ByVal dtCallDate As DateTime, ByVal blnCallCompleted As Boolean, ByVal strCallNote As String, ByVal blnCallOrder As Boolean, ByVal intEmployeeID As Integer, ByVal intCompanyContactID As Integer)
        ' Same statement as the standalone typed overload, but nothing is opened or closed here.
        ' scConnection must be open on entry, and it is still open on return.
        Dim strSQL As String
        Dim strSQLFields As String
        Try
            strSQLFields = String.Empty
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallDate & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallDate & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallCompleted & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallCompleted & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallNote & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallNote & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallOrder & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallOrder & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameEmployeeID & "] = @" & clsRalbetoDbCallTransaction.FieldNameEmployeeID & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID & "] = @" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID & ", "
            'Remove any leftover commas
            If strSQLFields IsNot String.Empty Then strSQLFields = strSQLFields.Remove(strSQLFields.LastIndexOf(","c))
            strSQL = "UPDATE [CallTransaction] SET " & strSQLFields & " WHERE [" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID
            ' The connection is not wrapped in a Using block. This method never closes or disposes
            ' scConnection, on failure as well as on success, so the caller remains responsible
            ' for it.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID, SqlDbType.Int).Value = intCallTransactionID
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallDate, SqlDbType.DateTime).Value = dtCallDate
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallCompleted, SqlDbType.Bit).Value = blnCallCompleted
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallNote, SqlDbType.VarChar).Value = strCallNote
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallOrder, SqlDbType.Bit).Value = blnCallOrder
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameEmployeeID, SqlDbType.Int).Value = intEmployeeID
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID, SqlDbType.Int).Value = intCompanyContactID
                ' With no transaction on the connection, the change is committed as soon as this
                ' call returns. Nothing the caller does afterwards can undo it through this
                ' connection.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCallTransaction.Update: Error updating record in table ""CallTransaction"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Combines the row-based value source of Update(drRow) with a connection the caller owns, as
    ''' in the overload above.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrCallTransaction)
        Dim strSQL As String
        Dim strSQLFields As String
        Try
            strSQLFields = String.Empty
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallDate & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallDate & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallCompleted & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallCompleted & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallNote & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallNote & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallOrder & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallOrder & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameEmployeeID & "] = @" & clsRalbetoDbCallTransaction.FieldNameEmployeeID & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID & "] = @" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID & ", "
            'Remove any leftover commas
            If strSQLFields IsNot String.Empty Then strSQLFields = strSQLFields.Remove(strSQLFields.LastIndexOf(","c))
            strSQL = "UPDATE [CallTransaction] SET " & strSQLFields & " WHERE [" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' drRow is only read. Neither its values nor its RowState are changed, so a caller
                ' that wants the row marked as saved must call AcceptChanges itself.
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID, SqlDbType.Int).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCallTransactionID)
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallDate, SqlDbType.DateTime).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCallDate)
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallCompleted, SqlDbType.Bit).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCallCompleted)
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallNote, SqlDbType.VarChar).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCallNote)
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallOrder, SqlDbType.Bit).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCallOrder)
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameEmployeeID, SqlDbType.Int).Value = drRow(clsRalbetoDbCallTransaction.FieldNameEmployeeID)
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID, SqlDbType.Int).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCompanyContactID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCallTransaction.Update: Error updating record in table ""CallTransaction"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Partial update on the caller's open connection. The name-to-column rules of the standalone
    ''' ParamArray overload apply here too, and the connection is left open.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intCallTransactionID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim strSQLFields As String
        Dim aList As New List(Of String)
        Try
            strSQLFields = String.Empty
            For Each prmItem As SqlParameter In aspParams
                ' A name without "@" stops the method before any connection work is done, so no
                ' partial statement reaches the server. The ApplicationException is then wrapped
                ' by the catch at the end.
                If Not prmItem.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + prmItem.ParameterName)
                aList.Add("[" & prmItem.ParameterName.TrimStart("@"c) & "] = " & prmItem.ParameterName)
            Next
            ' A single parameter "@CallOrder" gives just "[CallOrder] = @CallOrder", with no
            ' separator at all.
            strSQLFields = String.Join(", ", aList.ToArray)
            strSQL = "UPDATE [CallTransaction] SET " & strSQLFields & " WHERE [" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID, SqlDbType.Int).Value = intCallTransactionID
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCallTransaction.Update: Error updating record in table ""CallTransaction"": " & ex.Message, ex)
        End Try
    End Sub
#End Region
#Region "UPDATE functions (shared connection, shared transaction)"
    ''' <summary>
    ''' Shared-transaction overloads: stTransaction must belong to scConnection. A failure here does
    ''' not roll anything back. The caller decides whether to commit or roll back the whole
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCallTransactionID As Integer, ByVal dtCallDate As DateTime, ByVal blnCallCompleted As Boolean, ByVal strCallNote As String, ByVal blnCallOrder As Boolean, ByVal intEmployeeID As Integer, ByVal intCompanyContactID As Integer)
        ' Writes all six data columns inside the caller's transaction. The new values become
        ' permanent only when the caller commits, and a rollback restores the previous ones.
        Dim strSQL As String
        Dim strSQLFields As String
        Try
            strSQLFields = String.Empty
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallDate & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallDate & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallCompleted & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallCompleted & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallNote & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallNote & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallOrder & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallOrder & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameEmployeeID & "] = @" & clsRalbetoDbCallTransaction.FieldNameEmployeeID & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID & "] = @" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID & ", "
            'Remove any leftover commas
            If strSQLFields IsNot String.Empty Then strSQLFields = strSQLFields.Remove(strSQLFields.LastIndexOf(","c))
            strSQL = "UPDATE [CallTransaction] SET " & strSQLFields & " WHERE [" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID
            ' Passing stTransaction satisfies ADO.NET's rule that a command on a connection with a
            ' pending transaction must name that transaction. A transaction that belongs to
            ' another connection, or one already completed, is refused with an
            ' InvalidOperationException, which is wrapped below.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID, SqlDbType.Int).Value = intCallTransactionID
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallDate, SqlDbType.DateTime).Value = dtCallDate
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallCompleted, SqlDbType.Bit).Value = blnCallCompleted
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallNote, SqlDbType.VarChar).Value = strCallNote
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallOrder, SqlDbType.Bit).Value = blnCallOrder
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameEmployeeID, SqlDbType.Int).Value = intEmployeeID
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID, SqlDbType.Int).Value = intCompanyContactID
                ' The locks this UPDATE takes are held until the caller ends the transaction.
                ' Other sessions that read the same record may have to wait until then.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCallTransaction.Update: Error updating record in table ""CallTransaction"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Row-based update inside the caller's transaction. The key in drRow selects the record, and
    ''' the row's six other columns overwrite it.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrCallTransaction)
        Dim strSQL As String
        Dim strSQLFields As String
        Try
            strSQLFields = String.Empty
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallDate & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallDate & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallCompleted & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallCompleted & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallNote & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallNote & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCallOrder & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallOrder & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameEmployeeID & "] = @" & clsRalbetoDbCallTransaction.FieldNameEmployeeID & ", "
            strSQLFields += "[" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID & "] = @" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID & ", "
            'Remove any leftover commas
            If strSQLFields IsNot String.Empty Then strSQLFields = strSQLFields.Remove(strSQLFields.LastIndexOf(","c))
            strSQL = "UPDATE [CallTransaction] SET " & strSQLFields & " WHERE [" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID, SqlDbType.Int).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCallTransactionID)
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallDate, SqlDbType.DateTime).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCallDate)
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallCompleted, SqlDbType.Bit).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCallCompleted)
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallNote, SqlDbType.VarChar).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCallNote)
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallOrder, SqlDbType.Bit).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCallOrder)
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameEmployeeID, SqlDbType.Int).Value = drRow(clsRalbetoDbCallTransaction.FieldNameEmployeeID)
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCompanyContactID, SqlDbType.Int).Value = drRow(clsRalbetoDbCallTransaction.FieldNameCompanyContactID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCallTransaction.Update: Error updating record in table ""CallTransaction"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Partial update inside the caller's transaction. Several such calls, together with other
    ''' statements on the same transaction, are committed or rolled back as one unit.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCallTransactionID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim strSQLFields As String
        Dim aList As New List(Of String)
        Try
            strSQLFields = String.Empty
            For Each prmItem As SqlParameter In aspParams
                If Not prmItem.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + prmItem.ParameterName)
                ' "@EmployeeID" becomes "[EmployeeID] = @EmployeeID". The parameter's own
                ' SqlDbType and Value are sent as the caller set them, since this method changes
                ' neither.
                aList.Add("[" & prmItem.ParameterName.TrimStart("@"c) & "] = " & prmItem.ParameterName)
            Next
            strSQLFields = String.Join(", ", aList.ToArray)
            strSQL = "UPDATE [CallTransaction] SET " & strSQLFields & " WHERE [" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID & "] = @" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@" & clsRalbetoDbCallTransaction.FieldNameCallTransactionID, SqlDbType.Int).Value = intCallTransactionID
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCallTransaction.Update: Error updating record in table ""CallTransaction"": " & ex.Message, ex)
        End Try
    End Sub
#End Region
#Region "SELECT functions"
    ''' <summary>
    ''' With no criteria, the whole table is read and only its first row is returned, or Nothing
    ''' when the table is empty. There is no ORDER BY, so which row comes first is not defined.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrCallTransaction
        Dim drResult As clsRalbetoDrCallTransaction = Nothing
        Try
            ' The column list is written out literally here instead of being built from the
            ' field-name constants. A renamed column therefore has to be changed in these SELECT
            ' strings as well as in the constants.
            Dim strSQL As String = "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] FROM [CallTransaction]"
            ' Each call opens its own connection, so the read never sees uncommitted changes made
            ' through the shared-transaction update overloads, and it may wait on their locks.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The adapter uses scCommand as its SelectCommand, so the timeout and
                    ' parameters set on that command apply to Fill.
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' The typed table is filled so that its rows can be cast to the row type.
                        ' The cast depends on that table creating rows of that type; any other row
                        ' type raises an InvalidCastException, which is wrapped below.
                        Using dtTable As New clsRalbetoDtCallTransaction()
                            ' Fill opens and closes the connection only when it finds it closed.
                            ' The connection is already open here, so Fill leaves it open.
                            ' AcceptChangesDuringFill defaults to True, so the rows arrive in the
                            ' Unchanged state.
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                ' Only the first row is kept. Any further matches are discarded,
                                ' again in no defined order.
                                drResult = CType(dtTable.Rows(0), clsRalbetoDrCallTransaction)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' A timeout, a failed cast or any other failure surfaces as an ApplicationException. A
            ' query that succeeds but returns no rows is not an error, and the method returns
            ' Nothing.
            Throw New System.ApplicationException("clsRalbetoDbCallTransaction.GetDataRow: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try
        ' The row outlives the Using blocks. Disposing the table does not clear its rows, so
        ' drResult still holds its values and its Table reference when returned.
        Return drResult
    End Function
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCallTransaction
        Dim drResult As clsRalbetoDrCallTransaction = Nothing
        Try
            Dim strSQL As String
            Dim aList As New List(Of String)
            strSQL = "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] FROM [CallTransaction]"
            For Each prmItem As SqlParameter In aspParams
                ' The name check runs before any connection is opened, so a bad name fails without
                ' a round trip to the server.
                If Not prmItem.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + prmItem.ParameterName)
                ' Trim removes "@" from both ends, unlike TrimStart in the update overloads. For
                ' names with one leading "@" and none at the end, both give the same column name.
                aList.Add("[" & prmItem.ParameterName.Trim("@"c) & "] = " & prmItem.ParameterName)
            Next
            ' With no criteria, no WHERE is added, so an empty argument list selects the whole
            ' table.
            If aList.Count > 0 Then
                ' A parameter whose Value is DBNull produces "[Column] = NULL", which is never
                ' true under standard NULL handling. A search for a missing value therefore
                ' returns Nothing rather than a row whose column is NULL.
                strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The same parameter objects named in the WHERE clause supply the values, so
                    ' each name must appear exactly once.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsRalbetoDtCallTransaction()
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drResult = CType(dtTable.Rows(0), clsRalbetoDrCallTransaction)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Errors caused by the criteria, such as an unknown column name taken from a
            ' parameter, reach the caller here with the server's message appended.
            Throw New System.ApplicationException("clsRalbetoDbCallTransaction.GetDataRow: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function
    ''' <summary>
    ''' Works like GetDataRow with criteria, except that string values are compared with LIKE. All
    ''' criteria are joined with AND. Only the first matching row is returned, or Nothing when none
    ''' match.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCallTransaction
        Dim drResult As clsRalbetoDrCallTransaction = Nothing
        Try
            Dim strSQL As String
            Dim aList As New List(Of String)
            strSQL = "SELECT [CallTransactionID], [CallDate], [CallCompleted], [CallNote], [CallOrder], [EmployeeID], [CompanyContactID] FROM [CallTransaction]"
            For Each prmItem As SqlParameter In aspParams
                If Not prmItem.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + prmItem.ParameterName)
                ' The choice between LIKE and = follows the runtime type of Value, not the
                ' SqlDbType. A parameter typed as a string whose Value is DBNull therefore still
                ' gets "=". Strings are matched with LIKE, so wildcards must be in the value
                ' itself. "Pump%" matches notes that start with "Pump", while "Pump" alone matches
                ' only that exact text.
                If TypeOf prmItem.Value Is String Then
                    ' Besides "%", LIKE treats "_" as any single character and "[...]" as a set of
                    ' characters. To match these literally, the value must enclose them in
                    ' brackets, as in "[_]". Whether case matters depends on the column's
                    ' collation.
                    aList.Add("[" & prmItem.ParameterName.Trim("@"c) & "] LIKE " & prmItem.ParameterName)
                Else
                    ' Integer, Boolean and other non-string values are tested for exact equality,
                    ' as in GetDataRow. Passing @CallCompleted = True and then @CallNote =
                    ' "%pump%" gives "WHERE [CallCompleted] = @CallCompleted AND [CallNote] LIKE
                    ' @CallNote".
                    aList.Add("[" & prmItem.ParameterName.Trim("@"c) & "] = " & prmItem.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                ' As in GetDataRow, an empty argument list adds no WHERE clause, so the whole
                ' table is read and only its first row is returned.
                strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Using dtTable As New clsRalbetoDtCallTransaction()
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drResult = CType(dtTable.Rows(0), clsRalbetoDrCallTransaction)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCallTransaction.GetDataRow: Error retrieving data from table ""CallTransaction"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function
#End Region
End Class
