' Reads and writes the two-column UnitMeasure table through static helpers that each build one
' parameterized SQL statement, run it with a 30-second timeout and wrap any failure except a
' thread abort in an ApplicationException that carries the method name and keeps the original
' error as its inner exception. Inserts and updates come in three forms: one opens and closes its
' own connection from Connection.PcsConnectionString, one runs on a caller's open connection, and
' one also enlists the caller's transaction, leaving commit, rollback and closing to the caller.
' Updates and lookups match rows on fldUnitMeasure, and the fixed-column overloads write
' fldUnitMeasureActive as the only data column. The ParamArray overloads turn each SqlParameter
' name, minus its '@', into a column name, so those names must match the table's columns exactly.
' Reads fill a clsDtUnitMeasure and return its first row as a clsDrUnitMeasure, or Nothing when no
' row comes back.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbUnitMeasure

#Region " Public Constants - Table Field Info "

   ''' <summary>
   ''' Column names used as keys when reading values out of a clsDrUnitMeasure in the datarow
   ''' overloads; fldUnitMeasure is also the column that every update and key lookup matches on.
   ''' </summary>
   Public Const FieldNamefldUnitMeasure As String = "fldUnitMeasure"
   ''' <summary>
   ''' Matches the VarChar type that the methods bind for the fldUnitMeasure parameter.
   ''' </summary>
   Public Const FieldTypefldUnitMeasure As SqlDbType = SqlDbType.VarChar
   Public Const FieldNamefldUnitMeasureActive As String = "fldUnitMeasureActive"
   ''' <summary>
   ''' A Bit column holds 0 or 1, which ADO.NET maps to and from a .NET Boolean.
   ''' </summary>
   Public Const FieldTypefldUnitMeasureActive As SqlDbType = SqlDbType.Bit

#End Region

#Region " Public Methods - Insert "

   '**********************************************************************
   ' Insert:  Inserts data to the table [UnitMeasure] using the 
   '    parameters for data values.
   '**********************************************************************
   Friend Shared Sub Insert( _
         ByVal strfldUnitMeasure As String, _
         ByVal blnfldUnitMeasureActive As Boolean _
         )
      ' Runs the insert on a connection it opens itself, with no explicit transaction, so each
      ' call stands alone and cannot be grouped with other writes; the overload that takes a
      ' SqlTransaction is the one to use for grouped writes.
      Try
         ' Both columns are always written, so the new row's key and active flag come entirely
         ' from the arguments.
         Dim strSQL As String = _
            "INSERT INTO [UnitMeasure] (" & _
               "[fldUnitMeasure], " & _
               "[fldUnitMeasureActive]" & _
            ") VALUES (" & _
               "@fldUnitMeasure, " & _
               "@fldUnitMeasureActive" & _
            ")"

         ' The connection is opened inside Using, so it is closed even when opening the command or
         ' executing it throws.
         Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using cmdToExecute As SqlCommand = New SqlCommand( _
                                               strSQL, scConnection)

               ' CommandTimeout is in seconds; a statement still running after 30 seconds raises a
               ' SqlException, which the handler below wraps.
               cmdToExecute.CommandTimeout = 30

               ' Insert Parameters
               cmdToExecute.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = strfldUnitMeasure
               ' Values travel as parameters rather than being spliced into the SQL text, so
               ' quotes or other characters in the unit string need no escaping. A Nothing string
               ' leaves the @fldUnitMeasure value unset, which SQL Server reports as a parameter
               ' that was not supplied.
               cmdToExecute.Parameters.Add("@fldUnitMeasureActive", SqlDbType.Bit).Value = blnfldUnitMeasureActive

               ' The affected-row count is not checked; any server error, such as a key or
               ' constraint violation, arrives here as a SqlException and is wrapped by the
               ' general handler.
               cmdToExecute.ExecuteNonQuery()

            End Using
            ' The connection is closed explicitly before the Using ends; if an earlier line
            ' throws, this line is skipped and the Using still closes it.
            scConnection.Close()
         End Using

      Catch eX As System.Threading.ThreadAbortException
         ' Thread aborts have their own handler so they propagate with their original type instead
         ' of being wrapped like other errors.
         Throw
      Catch ex As Exception
         ' Every other failure becomes an ApplicationException whose message names the method and
         ' table and whose InnerException keeps the original error and its stack.
         Throw New ApplicationException("clsDbUnitMeasure.Insert: " & _
               "Error inserting record to table ""UnitMeasure"": " & _
               ex.Message, ex)
      End Try
   End Sub

   '**********************************************************************
   ' Insert:  Inserts data to the table [UnitMeasure] using the 
   '    datarow values for data values.
   '**********************************************************************
   Friend Shared Sub InsertManualKeys( _
         ByVal drRow As clsDrUnitMeasure _
         )
      ' Runs the same INSERT as Insert, but reads the key and flag from a clsDrUnitMeasure by
      ' column name, so the caller must fill in the row's key beforehand; no key value is produced
      ' here.
      Try
         Dim strSQL As String = _
            "INSERT INTO [UnitMeasure] (" & _
               "[fldUnitMeasure], " & _
               "[fldUnitMeasureActive]" & _
            ") VALUES (" & _
               "@fldUnitMeasure, " & _
               "@fldUnitMeasureActive" & _
            ")"

         Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using cmdToExecute As SqlCommand = New SqlCommand( _
                                               strSQL, scConnection)

               cmdToExecute.CommandTimeout = 30

               ' Insert Parameters
               cmdToExecute.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = drRow(FieldNamefldUnitMeasure)
               ' The row's values are passed as Object without conversion, so their types must
               ' suit the VarChar and Bit parameters; a DBNull value is sent as SQL NULL.
               cmdToExecute.Parameters.Add("@fldUnitMeasureActive", SqlDbType.Bit).Value = drRow(FieldNamefldUnitMeasureActive)

               cmdToExecute.ExecuteNonQuery()

            End Using
            scConnection.Close()
         End Using

      Catch eX As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         ' The message prefix reads clsDbUnitMeasure.Insert here as well, so log text alone does
         ' not tell this method apart from the argument-based Insert.
         Throw New ApplicationException("clsDbUnitMeasure.Insert: " & _
               "Error inserting record to table ""UnitMeasure"": " & _
               ex.Message, ex)
      End Try
   End Sub

   '**********************************************************************
   ' Insert:  Inserts data to the table [UnitMeasure] using the 
   '    parameters for data values.
   '**********************************************************************
   Friend Shared Sub Insert( _
         ByVal scConnection As SqlConnection, _
         ByVal strfldUnitMeasure As String, _
         ByVal blnfldUnitMeasureActive As Boolean _
         )
      ' Runs on the caller's connection, which must already be open; this method neither opens nor
      ' closes it, so the caller keeps ownership and can run several statements on it. A closed
      ' connection makes ExecuteNonQuery throw, and that error is wrapped below.
      Try
         Dim strSQL As String = _
            "INSERT INTO [UnitMeasure] (" & _
               "[fldUnitMeasure], " & _
               "[fldUnitMeasureActive]" & _
            ") VALUES (" & _
               "@fldUnitMeasure, " & _
               "@fldUnitMeasureActive" & _
            ")"

         ' Only the command is disposed here; the connection outlives the call. ADO.NET rejects a
         ' command without a transaction on a connection that has a pending local transaction, so
         ' such callers need the transaction overload.
         Using cmdToExecute As SqlCommand = New SqlCommand( _
                                            strSQL, scConnection)

            cmdToExecute.CommandTimeout = 30

            ' Insert Parameters
            cmdToExecute.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = strfldUnitMeasure
            cmdToExecute.Parameters.Add("@fldUnitMeasureActive", SqlDbType.Bit).Value = blnfldUnitMeasureActive

            cmdToExecute.ExecuteNonQuery()

         End Using

      Catch eX As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbUnitMeasure.Insert: " & _
               "Error inserting record to table ""UnitMeasure"": " & _
               ex.Message, ex)
      End Try
   End Sub

   '**********************************************************************
   ' Insert:  Inserts data to the table [UnitMeasure] using the 
   '    datarow values for data values.
   '**********************************************************************
   Friend Shared Sub InsertManualKeys( _
         ByVal scConnection As SqlConnection, _
         ByVal drRow As clsDrUnitMeasure _
         )
      ' Combines the caller-owned open connection of the previous overload with the row-based
      ' values of InsertManualKeys.
      Try
         Dim strSQL As String = _
            "INSERT INTO [UnitMeasure] (" & _
               "[fldUnitMeasure], " & _
               "[fldUnitMeasureActive]" & _
            ") VALUES (" & _
               "@fldUnitMeasure, " & _
               "@fldUnitMeasureActive" & _
            ")"

         ' The command is created without a transaction, so the connection must not have a pending
         ' local transaction.
         Using cmdToExecute As SqlCommand = New SqlCommand( _
                                            strSQL, scConnection)

            cmdToExecute.CommandTimeout = 30

            ' Insert Parameters
            cmdToExecute.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = drRow(FieldNamefldUnitMeasure)
            cmdToExecute.Parameters.Add("@fldUnitMeasureActive", SqlDbType.Bit).Value = drRow(FieldNamefldUnitMeasureActive)

            cmdToExecute.ExecuteNonQuery()

         End Using

      Catch eX As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbUnitMeasure.Insert: " & _
               "Error inserting record to table ""UnitMeasure"": " & _
               ex.Message, ex)
      End Try
   End Sub

   '**********************************************************************
   ' Insert:  Inserts data to the table [UnitMeasure] using the 
   '    parameters for data values.
   '**********************************************************************
   Friend Shared Sub Insert( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal strfldUnitMeasure As String, _
         ByVal blnfldUnitMeasureActive As Boolean _
         )
      ' Enlists the caller's transaction, so the row is kept only if the caller commits and is
      ' undone if the caller rolls back; stTransaction must belong to scConnection.
      Try
         Dim strSQL As String = _
            "INSERT INTO [UnitMeasure] (" & _
               "[fldUnitMeasure], " & _
               "[fldUnitMeasureActive]" & _
            ") VALUES (" & _
               "@fldUnitMeasure, " & _
               "@fldUnitMeasureActive" & _
            ")"

         ' The transaction goes into the command constructor because ADO.NET refuses to run a
         ' command on a connection with a pending local transaction unless the command carries
         ' that transaction.
         Using cmdToExecute As SqlCommand = New SqlCommand( _
                                            strSQL, scConnection, stTransaction)

            cmdToExecute.CommandTimeout = 30

            ' Insert Parameters
            cmdToExecute.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = strfldUnitMeasure
            cmdToExecute.Parameters.Add("@fldUnitMeasureActive", SqlDbType.Bit).Value = blnfldUnitMeasureActive

            cmdToExecute.ExecuteNonQuery()

         End Using

      Catch eX As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         ' Wrapping the error does not roll anything back; the caller decides whether to roll back
         ' stTransaction after catching this exception.
         Throw New ApplicationException("clsDbUnitMeasure.Insert: " & _
               "Error inserting record to table ""UnitMeasure"": " & _
               ex.Message, ex)
      End Try
   End Sub

   '**********************************************************************
   ' Insert:  Inserts data to the table [UnitMeasure] using the 
   '    datarow values for data values.
   '**********************************************************************
   Friend Shared Sub InsertManualKeys( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal drRow As clsDrUnitMeasure _
         )
      ' Row-based insert inside the caller's transaction; the caller still owns both the
      ' connection and the commit or rollback.
      Try
         Dim strSQL As String = _
            "INSERT INTO [UnitMeasure] (" & _
               "[fldUnitMeasure], " & _
               "[fldUnitMeasureActive]" & _
            ") VALUES (" & _
               "@fldUnitMeasure, " & _
               "@fldUnitMeasureActive" & _
            ")"

         ' Both the connection and the transaction come from the caller and are left open and
         ' uncommitted when this method returns.
         Using cmdToExecute As SqlCommand = New SqlCommand( _
                                            strSQL, scConnection, stTransaction)

            cmdToExecute.CommandTimeout = 30

            ' Insert Parameters
            cmdToExecute.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = drRow(FieldNamefldUnitMeasure)
            cmdToExecute.Parameters.Add("@fldUnitMeasureActive", SqlDbType.Bit).Value = drRow(FieldNamefldUnitMeasureActive)

            cmdToExecute.ExecuteNonQuery()

         End Using

      Catch eX As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbUnitMeasure.Insert: " & _
               "Error inserting record to table ""UnitMeasure"": " & _
               ex.Message, ex)
      End Try
   End Sub

#End Region

#Region " Public Methods - Update "

   '**********************************************************************
   ' Update:  Updates data in the table [UnitMeasure] by the primary key 
   '    using the parameters for data values.
   '**********************************************************************
   Friend Shared Sub Update( _
         ByVal strfldUnitMeasure As String, _
         ByVal blnfldUnitMeasureActive As Boolean _
         )
      ' Sets only the active flag of the row whose fldUnitMeasure equals the given key; the key
      ' column itself is never written by these fixed-column overloads.
      Try
         ' Example: key 'kg' with False produces SET [fldUnitMeasureActive] = 0 for the row where
         ' [fldUnitMeasure] = 'kg'.
         Dim strSQL As String = _
            "UPDATE [UnitMeasure] SET " & _
               "[fldUnitMeasureActive] = @fldUnitMeasureActive" & _
            " WHERE [fldUnitMeasure] = @fldUnitMeasure"

         Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using cmdToExecute As SqlCommand = New SqlCommand( _
                                               strSQL, scConnection)

               cmdToExecute.CommandTimeout = 30

               ' Primary Key Parameters
               cmdToExecute.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = strfldUnitMeasure

               ' Update Parameters
               cmdToExecute.Parameters.Add("@fldUnitMeasureActive", SqlDbType.Bit).Value = blnfldUnitMeasureActive

               ' A key that matches no row updates nothing and raises no error, because the
               ' affected-row count is ignored.
               cmdToExecute.ExecuteNonQuery()

            End Using
            scConnection.Close()
         End Using

      Catch eX As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbUnitMeasure.Update: " & _
               "Error updating record in table ""UnitMeasure"": " & _
               ex.Message, ex)
      End Try
   End Sub

   '**********************************************************************
   ' Update:  Updates data in the table [UnitMeasure] for records that match 
   '    the WHERE condition using the parameters for primary key and data values.
   '**********************************************************************
   Friend Shared Sub Update( _
         ByVal strfldUnitMeasure As String, _
      ParamArray aspParams() As SqlParameter)

      ' Builds the SET list from the supplied parameters, so any chosen set of columns can be
      ' updated on the row with the given key.
      Try
         ' Collects one "column = @param" assignment per supplied parameter for the SET clause.
         Dim lstrSQLWhere As New System.Collections.Generic.List(Of String)

         For Each parSQL As SqlParameter In aspParams
            ' Each name must start with '@' because it serves both as the SQL placeholder and,
            ' without that sign, as the column name. The check throws inside the Try, so the
            ' caller receives it wrapped under the update error message.
            If Not (parSQL.ParameterName.StartsWith("@")) Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parSQL.ParameterName)
            End If
            ' Example: a parameter named @fldUnitMeasureActive gives [fldUnitMeasureActive] =
            ' @fldUnitMeasureActive. TrimStart removes every leading '@', and the bracketed name
            ' must match a real column or the server rejects the statement.
            lstrSQLWhere.Add("[" & parSQL.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & parSQL.ParameterName)
         Next

         ' Assignments are joined with commas. With no parameters the SET list is empty, so the
         ' statement fails at the server and the error comes back wrapped like any other.
         Dim strSQL As String = _
            "UPDATE [UnitMeasure] SET" & _
               " " & String.Join(", ", lstrSQLWhere.ToArray) & _
            " WHERE [fldUnitMeasure] = @fldUnitMeasure"

         Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

               cmdToExecute.CommandTimeout = 30

               ' Insert the Primary Key Parameters
               cmdToExecute.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = strfldUnitMeasure

               ' Insert the rest of the Parameters()
               cmdToExecute.Parameters.AddRange(aspParams)

               ' The key parameter is added first and the caller's parameters after it; their
               ' values and types come from the caller's SqlParameter objects exactly as given.
               cmdToExecute.ExecuteNonQuery()

            End Using
            ' The explicit close is skipped on error, and the enclosing Using still closes the
            ' connection.
            scConnection.Close()
         End Using

      Catch eX As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbUnitMeasure.Update: " & _
               "Error updating record in table ""UnitMeasure"": " & _
               ex.Message, ex)
      End Try
   End Sub

   '**********************************************************************
   ' Update:  Updates data in the table [UnitMeasure] by the primary key 
   '    using the values in the supplied datarow for data values.
   '**********************************************************************
   Friend Shared Sub Update( _
         ByVal drRow As clsDrUnitMeasure _
         )
      ' Takes both the key and the new flag from the row, so the row's current fldUnitMeasure
      ' value decides which database row changes.
      Try
         Dim strSQL As String = _
            "UPDATE [UnitMeasure] SET " & _
               "[fldUnitMeasureActive] = @fldUnitMeasureActive" & _
            " WHERE [fldUnitMeasure] = @fldUnitMeasure"

         Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using cmdToExecute As SqlCommand = New SqlCommand( _
                                               strSQL, scConnection)

               cmdToExecute.CommandTimeout = 30

               ' Primary Key Parameters
               cmdToExecute.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = drRow(FieldNamefldUnitMeasure)

               ' Update Parameters
               cmdToExecute.Parameters.Add("@fldUnitMeasureActive", SqlDbType.Bit).Value = drRow(FieldNamefldUnitMeasureActive)

               ' As with the other updates, a row key that is not in the table changes nothing and
               ' reports nothing.
               cmdToExecute.ExecuteNonQuery()

            End Using
            scConnection.Close()
         End Using

      Catch eX As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbUnitMeasure.Update: " & _
               "Error updating record in table ""UnitMeasure"": " & _
               ex.Message, ex)
      End Try
   End Sub

   '**********************************************************************
   ' Update:  Updates data in the table [UnitMeasure] by the primary key 
   '    using the parameters for data values.
   '**********************************************************************
   Friend Shared Sub Update( _
         ByVal scConnection As SqlConnection, _
         ByVal strfldUnitMeasure As String, _
         ByVal blnfldUnitMeasureActive As Boolean _
         )
      ' Same key-based flag update, run on the caller's open connection, which stays open
      ' afterwards.
      Try
         Dim strSQL As String = _
            "UPDATE [UnitMeasure] SET " & _
               "[fldUnitMeasureActive] = @fldUnitMeasureActive" & _
            " WHERE [fldUnitMeasure] = @fldUnitMeasure"

         ' No transaction is attached, so the connection must not have a pending local
         ' transaction.
         Using cmdToExecute As SqlCommand = New SqlCommand( _
                                            strSQL, scConnection)

            cmdToExecute.CommandTimeout = 30

            ' Primary Key Parameters
            cmdToExecute.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = strfldUnitMeasure

            ' Update Parameters
            cmdToExecute.Parameters.Add("@fldUnitMeasureActive", SqlDbType.Bit).Value = blnfldUnitMeasureActive

            cmdToExecute.ExecuteNonQuery()

         End Using

      Catch eX As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbUnitMeasure.Update: " & _
               "Error updating record in table ""UnitMeasure"": " & _
               ex.Message, ex)
      End Try
   End Sub

   '**********************************************************************
   ' Update:  Updates data in the table [UnitMeasure] for records that match 
   '    the WHERE condition using the parameters for primary key and data values.
   '**********************************************************************
   Friend Shared Sub Update( _
         ByVal scConnection As SqlConnection, _
         ByVal strfldUnitMeasure As String, _
      ParamArray aspParams() As SqlParameter)

      ' Dynamic SET-list update on the caller's open connection; the parameter-name rules match
      ' the connection-owning version above.
      Try
         Dim lstrSQLWhere As New System.Collections.Generic.List(Of String)

         For Each parSQL As SqlParameter In aspParams
            If Not (parSQL.ParameterName.StartsWith("@")) Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parSQL.ParameterName)
            End If
            ' Example: @fldUnitMeasureActive becomes [fldUnitMeasureActive] =
            ' @fldUnitMeasureActive in the SET list.
            lstrSQLWhere.Add("[" & parSQL.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & parSQL.ParameterName)
         Next

         ' The WHERE always keys on @fldUnitMeasure, the parameter added separately from the
         ' caller's list.
         Dim strSQL As String = _
            "UPDATE [UnitMeasure] SET" & _
               " " & String.Join(", ", lstrSQLWhere.ToArray) & _
            " WHERE [fldUnitMeasure] = @fldUnitMeasure"

         Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

            cmdToExecute.CommandTimeout = 30

            ' Insert the Primary Key Parameters
            cmdToExecute.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = strfldUnitMeasure

            ' Insert the rest of the Parameters()
            cmdToExecute.Parameters.AddRange(aspParams)

            cmdToExecute.ExecuteNonQuery()

         End Using

      Catch eX As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbUnitMeasure.Update: " & _
               "Error updating record in table ""UnitMeasure"": " & _
               ex.Message, ex)
      End Try
   End Sub

   '**********************************************************************
   ' Update:  Updates data in the table [UnitMeasure] by the primary key 
   '    using the values in the supplied datarow for data values.
   '**********************************************************************
   Friend Shared Sub Update( _
         ByVal scConnection As SqlConnection, _
         ByVal drRow As clsDrUnitMeasure _
         )
      ' Row-based update on the caller's open connection; only the command is created and disposed
      ' here.
      Try
         Dim strSQL As String = _
            "UPDATE [UnitMeasure] SET " & _
               "[fldUnitMeasureActive] = @fldUnitMeasureActive" & _
            " WHERE [fldUnitMeasure] = @fldUnitMeasure"

         Using cmdToExecute As SqlCommand = New SqlCommand( _
                                            strSQL, scConnection)

            cmdToExecute.CommandTimeout = 30

            ' Primary Key Parameters
            cmdToExecute.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = drRow(FieldNamefldUnitMeasure)

            ' Update Parameters
            cmdToExecute.Parameters.Add("@fldUnitMeasureActive", SqlDbType.Bit).Value = drRow(FieldNamefldUnitMeasureActive)

            cmdToExecute.ExecuteNonQuery()

         End Using

      Catch eX As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbUnitMeasure.Update: " & _
               "Error updating record in table ""UnitMeasure"": " & _
               ex.Message, ex)
      End Try
   End Sub

   '**********************************************************************
   ' Update:  Updates data in the table [UnitMeasure] by the primary key 
   '    using the parameters for data values.
   '**********************************************************************
   Friend Shared Sub Update( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal strfldUnitMeasure As String, _
         ByVal blnfldUnitMeasureActive As Boolean _
         )
      ' The update joins the caller's transaction, so the flag change is undone if the caller
      ' rolls back, and nothing here commits it.
      Try
         Dim strSQL As String = _
            "UPDATE [UnitMeasure] SET " & _
               "[fldUnitMeasureActive] = @fldUnitMeasureActive" & _
            " WHERE [fldUnitMeasure] = @fldUnitMeasure"

         ' The transaction is passed to the command so that ADO.NET accepts it on a connection
         ' with a pending local transaction.
         Using cmdToExecute As SqlCommand = New SqlCommand( _
                                            strSQL, scConnection, stTransaction)

            cmdToExecute.CommandTimeout = 30

            ' Primary Key Parameters
            cmdToExecute.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = strfldUnitMeasure

            ' Update Parameters
            cmdToExecute.Parameters.Add("@fldUnitMeasureActive", SqlDbType.Bit).Value = blnfldUnitMeasureActive

            cmdToExecute.ExecuteNonQuery()

         End Using

      Catch eX As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbUnitMeasure.Update: " & _
               "Error updating record in table ""UnitMeasure"": " & _
               ex.Message, ex)
      End Try
   End Sub

   '**********************************************************************
   ' Update:  Updates data in the table [UnitMeasure] by the primary key 
   '    using the values in the supplied datarow for data values.
   '**********************************************************************
   Friend Shared Sub Update( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal drRow As clsDrUnitMeasure _
         )
      ' Row-based flag update inside the caller's transaction; the key and new flag both come from
      ' drRow.
      Try
         Dim strSQL As String = _
            "UPDATE [UnitMeasure] SET " & _
               "[fldUnitMeasureActive] = @fldUnitMeasureActive" & _
            " WHERE [fldUnitMeasure] = @fldUnitMeasure"

         Using cmdToExecute As SqlCommand = New SqlCommand( _
                                            strSQL, scConnection, stTransaction)

            cmdToExecute.CommandTimeout = 30

            ' Primary Key Parameters
            cmdToExecute.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = drRow(FieldNamefldUnitMeasure)

            ' Update Parameters
            cmdToExecute.Parameters.Add("@fldUnitMeasureActive", SqlDbType.Bit).Value = drRow(FieldNamefldUnitMeasureActive)

            cmdToExecute.ExecuteNonQuery()

         End Using

      Catch eX As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbUnitMeasure.Update: " & _
               "Error updating record in table ""UnitMeasure"": " & _
               ex.Message, ex)
      End Try
   End Sub

   '**********************************************************************
   ' Update:  Updates data in the table [UnitMeasure] for records that match 
   '    the WHERE condition using the parameters for primary key and data values.
   '**********************************************************************
   Friend Shared Sub Update( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal strfldUnitMeasure As String, _
      ParamArray aspParams() As SqlParameter)

      ' Dynamic SET-list update inside the caller's transaction; the parameter names must follow
      ' the same '@' and column-name rules.
      Try
         Dim lstrSQLWhere As New System.Collections.Generic.List(Of String)

         For Each parSQL As SqlParameter In aspParams
            If Not (parSQL.ParameterName.StartsWith("@")) Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parSQL.ParameterName)
            End If
            ' TrimStart strips only leading '@' signs, so the rest of the name is used as the
            ' column name exactly as written.
            lstrSQLWhere.Add("[" & parSQL.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & parSQL.ParameterName)
         Next

         Dim strSQL As String = _
            "UPDATE [UnitMeasure] SET" & _
               " " & String.Join(", ", lstrSQLWhere.ToArray) & _
            " WHERE [fldUnitMeasure] = @fldUnitMeasure"

         ' The transaction makes this statement part of the caller's unit of work, which the
         ' caller must commit for the change to remain.
         Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

            cmdToExecute.CommandTimeout = 30

            ' Insert the Primary Key Parameters
            cmdToExecute.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = strfldUnitMeasure

            ' Insert the rest of the Parameters()
            cmdToExecute.Parameters.AddRange(aspParams)

            cmdToExecute.ExecuteNonQuery()

         End Using

      Catch eX As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbUnitMeasure.Update: " & _
               "Error updating record in table ""UnitMeasure"": " & _
               ex.Message, ex)
      End Try
   End Sub

#End Region

#Region " Public Methods - GetDataRow "

   '**********************************************************************
   ' GetDataRow:  Gets a SINGLE instance of the clsDrUnitMeasure class for 
   '    the first row of the table [UnitMeasure].
   '**********************************************************************
   Friend Shared Function GetDataRow() As clsDrUnitMeasure

      ' Remains Nothing unless the query returns a row, so callers must handle a Nothing result.
      Dim dr As clsDrUnitMeasure = Nothing

      Try

         ' No WHERE and no ORDER BY, so the row returned is whichever the server sends first, and
         ' SQL does not guarantee that order between calls.
         Dim strSQL As String = _
            "SELECT " & _
               "[fldUnitMeasure], " & _
               "[fldUnitMeasureActive]" & _
            " FROM [UnitMeasure]"

         Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()

            ' build the command object
            Using cmdToExecute As SqlCommand = New SqlCommand( _
                                               strSQL, scConnection)

               cmdToExecute.CommandTimeout = 30

               Using adpToFill As SqlDataAdapter = New SqlDataAdapter( _
                                 cmdToExecute)
                  Using dtToFill As clsDtUnitMeasure = New clsDtUnitMeasure
                     ' Fill reads the whole result set into the typed table although only the
                     ' first row is kept, so the work grows with the size of the table.
                     adpToFill.Fill(dtToFill)

                     ' Get the return value
                     If dtToFill.Rows.Count > 0 Then
                        ' CType throws if the table's rows are not clsDrUnitMeasure instances, and
                        ' that error would be wrapped like any other.
                        dr = CType(dtToFill.Rows(0), clsDrUnitMeasure)
                     End If

                  End Using
               End Using
            End Using
            scConnection.Close()
         End Using

      Catch eX As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbUnitMeasure.GetDataRow: " & _
               "Error retrieving data from table ""UnitMeasure"": " & _
               ex.Message, ex)
      End Try

      ' Nothing here means the table was empty; an error never reaches this line, because it
      ' leaves through the handler.
      Return dr

   End Function

   '**********************************************************************
   ' GetDataRow:  Gets a SINGLE instance of the clsDrUnitMeasure class of 
   '    data based on the WHERE condition using the given parameters and 
   '    columns.
   '**********************************************************************
   Friend Shared Function GetDataRow( _
      ByVal ParamArray aspParams() As SqlParameter) As clsDrUnitMeasure

      ' Each parameter becomes an equality test on the column of the same name, and a row must
      ' meet every test to be returned.
      Dim dr As clsDrUnitMeasure = Nothing

      Try

         Dim lstrSQLWhere As New System.Collections.Generic.List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[fldUnitMeasure], " & _
               "[fldUnitMeasureActive]" & _
            " FROM [UnitMeasure]"
         For Each parSQL As SqlParameter In aspParams
            If Not (parSQL.ParameterName.StartsWith("@")) Then
               ' As in the dynamic updates, the '@' check runs inside the Try, so its message
               ' arrives wrapped under the GetDataRow error text.
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parSQL.ParameterName)
            End If
            ' Trim strips '@' from both ends of the name. Example: @fldUnitMeasure with value 'kg'
            ' and @fldUnitMeasureActive with True give WHERE [fldUnitMeasure] = @fldUnitMeasure
            ' AND [fldUnitMeasureActive] = @fldUnitMeasureActive.
            lstrSQLWhere.Add("[" & parSQL.ParameterName.Trim(New Char() {"@"c}) & "] = " & parSQL.ParameterName)
         Next
         ' With no parameters no WHERE clause is added, and the call returns the same kind of
         ' unordered first row as the parameterless GetDataRow.
         If Not (lstrSQLWhere.Count = 0) Then
            strSQL &= " WHERE " & Join(lstrSQLWhere.ToArray, " AND ")
         End If
         Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()

            ' build the command object
            Using cmdToExecute As SqlCommand = New SqlCommand( _
                                               strSQL, scConnection)
               cmdToExecute.CommandTimeout = 30

               ' The parameters are bound by name to the placeholders built above. A parameter
               ' whose Value is DBNull produces "= NULL", which matches no row under SQL Server's
               ' default null handling.
               cmdToExecute.Parameters.AddRange(aspParams)

               Using adpToFill As SqlDataAdapter = New SqlDataAdapter( _
                                 cmdToExecute)
                  Using dtToFill As clsDtUnitMeasure = New clsDtUnitMeasure
                     adpToFill.Fill(dtToFill)

                     ' Get the return value
                     If dtToFill.Rows.Count > 0 Then
                        ' Only the first match is returned; if several rows match, which one comes
                        ' first is not fixed, since there is no ORDER BY.
                        dr = CType(dtToFill.Rows(0), clsDrUnitMeasure)
                     End If

                  End Using
               End Using
            End Using
            scConnection.Close()
         End Using

      Catch eX As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbUnitMeasure.GetDataRow: " & _
               "Error retrieving data from table ""UnitMeasure"": " & _
               ex.Message, ex)
      End Try

      Return dr

   End Function

   '**********************************************************************
   ' GetDataRowLike:  Gets a SINGLE instance of the clsDrUnitMeasure class of 
   '    data based on the WHERE condition using the given parameters and 
   '    columns. If a given column is a string (VarChar or Text) then a 
   '    LIKE will be done instead of an = for the data.
   '**********************************************************************
   Friend Shared Function GetDataRowLike( _
      ByVal ParamArray aspParams() As SqlParameter) As clsDrUnitMeasure

      ' Works like GetDataRow with parameters, but string values are compared with LIKE, so the
      ' caller can put % and _ wildcards in the value; no wildcards are added here.
      Dim dr As clsDrUnitMeasure = Nothing

      Try

         Dim lstrSQLWhere As New System.Collections.Generic.List(Of String)
         Dim strSQL As String = _
            "SELECT " & _
               "[fldUnitMeasure], " & _
               "[fldUnitMeasureActive]" & _
            " FROM [UnitMeasure]"
         For Each parSQL As SqlParameter In aspParams
            If Not (parSQL.ParameterName.StartsWith("@")) Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parSQL.ParameterName)
            End If
            ' The choice depends on the runtime type of the parameter's Value, not on its
            ' SqlDbType or the column type: a String value gets LIKE, and anything else, including
            ' DBNull or a Boolean, gets =.
            If TypeOf parSQL.Value Is String Then
               ' Example: @fldUnitMeasure with value 'k%' gives [fldUnitMeasure] LIKE
               ' @fldUnitMeasure, which matches any unit beginning with k; a value without
               ' wildcards acts much like an equality test.
               lstrSQLWhere.Add("[" & parSQL.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parSQL.ParameterName)
            Else
               ' Example: @fldUnitMeasureActive with True gives [fldUnitMeasureActive] =
               ' @fldUnitMeasureActive.
               lstrSQLWhere.Add("[" & parSQL.ParameterName.Trim(New Char() {"@"c}) & "] = " & parSQL.ParameterName)
            End If
         Next
         If Not (lstrSQLWhere.Count = 0) Then
            ' Conditions are joined with AND, so a pattern on the unit and a test on the active
            ' flag must both hold for a row to match.
            strSQL &= " WHERE " & Join(lstrSQLWhere.ToArray, " AND ")
         End If
         Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()

            ' build the command object
            Using cmdToExecute As SqlCommand = New SqlCommand( _
                                               strSQL, scConnection)
               cmdToExecute.CommandTimeout = 30

               cmdToExecute.Parameters.AddRange(aspParams)

               Using adpToFill As SqlDataAdapter = New SqlDataAdapter( _
                                 cmdToExecute)
                  Using dtToFill As clsDtUnitMeasure = New clsDtUnitMeasure
                     adpToFill.Fill(dtToFill)

                     ' Get the return value
                     If dtToFill.Rows.Count > 0 Then
                        ' With a broad pattern several rows may match, and only the first one sent
                        ' by the server is returned.
                        dr = CType(dtToFill.Rows(0), clsDrUnitMeasure)
                     End If

                  End Using
               End Using
            End Using
            scConnection.Close()
         End Using

      Catch eX As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         ' The message prefix names GetDataRow, so errors from this method appear in logs under
         ' that name.
         Throw New ApplicationException("clsDbUnitMeasure.GetDataRow: " & _
               "Error retrieving data from table ""UnitMeasure"": " & _
               ex.Message, ex)
      End Try

      Return dr

   End Function

#End Region

End Class
