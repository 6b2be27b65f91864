' Reads and writes rows of the PIC table, which has a code column and a name column, using
' parameterized SqlClient commands. Every failure except a thread abort is wrapped in an
' ApplicationException that keeps the original as its inner exception. Each write comes in three
' forms: one opens and closes its own connection from Connection.PcsConnectionString, one runs on
' a connection the caller has already opened, and one also enlists in the caller's SqlTransaction
' so several statements commit or roll back together. Values arrive either as separate strings or
' from a clsDrPIC row indexed by the field name constants. Reads fill a clsDtPIC through a data
' adapter and return its first row, or Nothing when no row matches.
Partial Friend NotInheritable Class clsDbPIC


#Region " Field Name Constants "

   ''' <summary>
   ''' Column names match the bracketed names hard-coded in the SQL text below. They are also the
   ''' indexer keys used to read values from a clsDrPIC row, so renaming a column means changing
   ''' both places.
   ''' </summary>
   Public Const FieldNamefldPICCode As String = "fldPICCode"
   ''' <summary>
   ''' Records the SQL type of each column. The commands below pass SqlDbType.VarChar literally
   ''' rather than reading these constants, so a type change has to be made in the commands as well.
   ''' </summary>
   Public Const FieldTypefldPICCode As SqlDbType = SqlDbType.VarChar
   Public Const FieldNamefldPICName As String = "fldPICName"
   Public Const FieldTypefldPICName As SqlDbType = SqlDbType.VarChar

#End Region


   ' ####################################################################
   ' ##
   ' ##    Insert Functions
   ' ##
   ' ####################################################################


   ' -- Use this function in case you want to access the database
   ' -- directly from this function
   ' --
   Friend Shared Sub Insert( _
    ByVal strfldPICCode As String, _
    ByVal strfldPICName As String _
   )

      ' Opens a fresh connection, runs one INSERT and releases the connection again. The
      ' affected-row count from ExecuteNonQuery is ignored. Any constraint the table enforces,
      ' such as a duplicate key, comes back from the server as a SqlException and leaves this
      ' method as the wrapped ApplicationException.
      Try
         Const strSql As String = _
          "INSERT INTO [PIC] (" & _
          "[fldPICCode], " & _
          "[fldPICName]" & _
          ") VALUES (" & _
          "@fldPICCode, " & _
          "@fldPICName" & _
          ")"

         Using scConn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
            scConn.Open()
            Using scCmd As New SqlClient.SqlCommand(strSql, scConn)
               ' Timeout is in seconds and applies to this single statement. The same value is
               ' used by every command in this class.
               scCmd.CommandTimeout = 30
               ' A Nothing argument leaves the parameter Value null, and ADO.NET does not send
               ' such a parameter. The server then rejects the statement for a missing parameter
               ' instead of storing NULL.
               scCmd.Parameters.Add("@fldPICCode", SqlDbType.VarChar).Value = strfldPICCode
               scCmd.Parameters.Add("@fldPICName", SqlDbType.VarChar).Value = strfldPICName

               scCmd.ExecuteNonQuery()
            End Using
            ' On the success path the connection is closed here. If anything above throws, leaving
            ' the Using block disposes and closes the connection instead.
            scConn.Close()
         End Using
      Catch ex As Threading.ThreadAbortException
         ' A thread abort is rethrown unchanged so it is not disguised as a data error. This catch
         ' must stay ahead of the general Exception catch, which would otherwise take it first.
         Throw
      Catch ex As Exception
         ' The message prefix names the method and the table. Passing ex as the inner exception
         ' keeps the SqlException details and the original stack reachable for the caller.
         Throw New ApplicationException( _
          "clsDbPIC.Insert: Error inserting record to table ""PIC"": " & _
          ex.Message, ex)
      End Try

   End Sub

   ' -- Use this function in case you want to access the database
   ' -- directly from this function
   ' --
   Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbPIC.clsDrPIC)

      ' Runs the same INSERT as Insert, but both values are read from drRow by column name.
      ' Whatever object the row returns for a column becomes the parameter value, and a DBNull
      ' there is sent to the server as SQL NULL.
      Try
         Const strSql As String = _
          "INSERT INTO [PIC] (" & _
          "[fldPICCode], " & _
          "[fldPICName]" & _
          ") VALUES (" & _
          "@fldPICCode, " & _
          "@fldPICName" & _
          ")"

         Using scConn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
            scConn.Open()
            Using scCmd As New SqlClient.SqlCommand(strSql, scConn)
               scCmd.CommandTimeout = 30
               scCmd.Parameters.Add("@fldPICCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPICCode)
               scCmd.Parameters.Add("@fldPICName", SqlDbType.VarChar).Value = drRow(FieldNamefldPICName)

               scCmd.ExecuteNonQuery()
            End Using
            scConn.Close()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
          "clsDbPIC.Insert: Error inserting record to table ""PIC"": " & _
          ex.Message, ex)
      End Try

   End Sub

   ' -- Use this function in case you want to access the database
   ' -- from inside a transaction
   ' --
   Friend Shared Sub Insert( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal strfldPICCode As String, _
    ByVal strfldPICName As String _
   )

      ' Runs on the caller's connection, which must already be open. The connection is neither
      ' opened nor closed here, so the caller owns its lifetime and may reuse it for further
      ' statements.
      Try
         Const strSql As String = _
          "INSERT INTO [PIC] (" & _
          "[fldPICCode], " & _
          "[fldPICName]" & _
          ") VALUES (" & _
          "@fldPICCode, " & _
          "@fldPICName" & _
          ")"

         ' No transaction is attached to this command. If the connection has a pending local
         ' transaction, SqlClient refuses to execute the command; the overload that also takes
         ' stTransaction is needed in that case.
         Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)
            scCmd.CommandTimeout = 30
            scCmd.Parameters.Add("@fldPICCode", SqlDbType.VarChar).Value = strfldPICCode
            scCmd.Parameters.Add("@fldPICName", SqlDbType.VarChar).Value = strfldPICName

            scCmd.ExecuteNonQuery()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
          "clsDbPIC.Insert: Error inserting record to table ""PIC"": " & _
          ex.Message, ex)
      End Try

   End Sub

   ' -- Use this function in case you want to access the database
   ' -- from inside a transaction
   ' --
   Friend Shared Sub InsertManualKeys( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal drRow As clsDbPIC.clsDrPIC _
   )

      ' Row-based version of the insert on the caller's open connection. The same rules apply: no
      ' transaction is attached, and the connection's lifetime stays with the caller.
      Try
         Const strSql As String = _
          "INSERT INTO [PIC] (" & _
          "[fldPICCode], " & _
          "[fldPICName]" & _
          ") VALUES (" & _
          "@fldPICCode, " & _
          "@fldPICName" & _
          ")"

         Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)
            scCmd.CommandTimeout = 30
            scCmd.Parameters.Add("@fldPICCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPICCode)
            scCmd.Parameters.Add("@fldPICName", SqlDbType.VarChar).Value = drRow(FieldNamefldPICName)

            scCmd.ExecuteNonQuery()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
          "clsDbPIC.Insert: Error inserting record to table ""PIC"": " & _
          ex.Message, ex)
      End Try

   End Sub

   ' -- Use this function in case you want to access the database
   ' -- from inside a transaction
   ' --
   Friend Shared Sub Insert( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal strfldPICCode As String, _
    ByVal strfldPICName As String _
   )

      ' Binds the command to stTransaction, so this insert commits or rolls back together with the
      ' caller's other work. The transaction must belong to scConnection and still be active, or
      ' SqlClient throws when the command runs.
      Try
         Const strSql As String = _
          "INSERT INTO [PIC] (" & _
          "[fldPICCode], " & _
          "[fldPICName]" & _
          ") VALUES (" & _
          "@fldPICCode, " & _
          "@fldPICName" & _
          ")"

         Using scCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
            scCmd.CommandTimeout = 30
            scCmd.Parameters.Add("@fldPICCode", SqlDbType.VarChar).Value = strfldPICCode
            scCmd.Parameters.Add("@fldPICName", SqlDbType.VarChar).Value = strfldPICName

            scCmd.ExecuteNonQuery()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
          "clsDbPIC.Insert: Error inserting record to table ""PIC"": " & _
          ex.Message, ex)
      End Try

   End Sub

   ' -- Use this function in case you want to access the database
   ' -- from inside a transaction
   ' --
   Friend Shared Sub InsertManualKeys( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal drRow As clsDbPIC.clsDrPIC _
   )

      ' Row-based insert enlisted in the caller's transaction. The values come from drRow and the
      ' connection and transaction rules match the string overload above.
      Try
         Const strSql As String = _
          "INSERT INTO [PIC] (" & _
          "[fldPICCode], " & _
          "[fldPICName]" & _
          ") VALUES (" & _
          "@fldPICCode, " & _
          "@fldPICName" & _
          ")"

         Using scCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
            scCmd.CommandTimeout = 30
            scCmd.Parameters.Add("@fldPICCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPICCode)
            scCmd.Parameters.Add("@fldPICName", SqlDbType.VarChar).Value = drRow(FieldNamefldPICName)

            scCmd.ExecuteNonQuery()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
          "clsDbPIC.Insert: Error inserting record to table ""PIC"": " & _
          ex.Message, ex)
      End Try

   End Sub


   ' ####################################################################
   ' ##
   ' ##    Update Functions
   ' ##
   ' ####################################################################


   ' -- Use this function in case you want to access the database
   ' -- directly from this function
   ' --
   Friend Shared Sub Update(ByVal strfldPICCode As String, ByVal strfldPICName As String)

      ' Changes only the name. The code is the match key and is never changed by this method. The
      ' row count is discarded, so an unknown code silently updates nothing, and every row that
      ' shares the code is updated.
      Try
         Const strSql As String = _
          "UPDATE [PIC] SET " & _
          "[fldPICName] = @fldPICName " & _
          "WHERE [fldPICCode] = @fldPICCode"

         Using scConn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
            scConn.Open()
            Using scCmd As New SqlClient.SqlCommand(strSql, scConn)
               scCmd.CommandTimeout = 30
               scCmd.Parameters.Add("@fldPICCode", SqlDbType.VarChar).Value = strfldPICCode
               scCmd.Parameters.Add("@fldPICName", SqlDbType.VarChar).Value = strfldPICName

               scCmd.ExecuteNonQuery()
            End Using
            scConn.Close()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
          "clsDbPIC.Update: Error updating record in table ""PIC"": " & _
          ex.Message, ex)
      End Try

   End Sub

   ' -- Use this function in case you want to access the database
   ' -- directly from this function
   ' --
   Friend Shared Sub Update(ByVal drRow As clsDbPIC.clsDrPIC)

      ' The match key is whatever value drRow returns for fldPICCode, so the row being written is
      ' chosen by the code currently held in the row object.
      Try
         Const strSql As String = _
          "UPDATE [PIC] SET " & _
          "[fldPICName] = @fldPICName " & _
          "WHERE [fldPICCode] = @fldPICCode"

         Using scConn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
            scConn.Open()
            Using scCmd As New SqlClient.SqlCommand(strSql, scConn)
               scCmd.CommandTimeout = 30
               scCmd.Parameters.Add("@fldPICCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPICCode)
               scCmd.Parameters.Add("@fldPICName", SqlDbType.VarChar).Value = drRow(FieldNamefldPICName)

               scCmd.ExecuteNonQuery()
            End Using
            scConn.Close()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
          "clsDbPIC.Update: Error updating record in table ""PIC"": " & _
          ex.Message, ex)
      End Try

   End Sub

   ' -- Use this function in case you want to access the database
   ' -- directly from this function
   ' --
   Friend Shared Sub Update( _
    ByVal strfldPICCode As String, _
    ByVal ParamArray aspParams As SqlClient.SqlParameter() _
   )

      ' Builds the SET list from the parameters themselves, taking each parameter name without its
      ' leading '@' as the column name. For example, one parameter named "@fldPICName" yields
      ' "UPDATE [PIC] SET [fldPICName] = @fldPICName WHERE [fldPICCode] = @fldPICCode".
      Dim strSql As String
      Dim alstrSet As New List(Of String)
      Try
         For Each spParam As SqlClient.SqlParameter In aspParams
            ' A name without '@' is rejected before any connection is opened. The throw happens
            ' inside the Try, so the caller receives it wrapped a second time under the Update
            ' prefix.
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' TrimStart strips every leading '@'. The remaining name is placed in brackets exactly
            ' as given, so it has to match a real column name.
            alstrSet.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
         Next spParam
         ' With no parameters the SET list is empty, so the server rejects the statement and the
         ' error surfaces as the wrapped ApplicationException.
         strSql = _
          "UPDATE [PIC] SET " & _
          String.Join(", ", alstrSet.ToArray()) & _
          " WHERE [fldPICCode] = @fldPICCode"

         Using scConn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
            scConn.Open()
            Using scCmd As New SqlClient.SqlCommand(strSql, scConn)
               scCmd.CommandTimeout = 30
               ' The key parameter is added before the caller's parameters. Passing a parameter
               ' named @fldPICCode as well would put that column into the SET list and add a
               ' second parameter with the same name.
               scCmd.Parameters.Add("@fldPICCode", SqlDbType.VarChar).Value = strfldPICCode
               ' AddRange attaches the caller's SqlParameter objects themselves, not copies. A
               ' parameter that already belongs to another command's collection is refused, so
               ' callers need fresh parameter objects for each call.
               scCmd.Parameters.AddRange(aspParams)

               scCmd.ExecuteNonQuery()
            End Using
            scConn.Close()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
          "clsDbPIC.Update: Error updating record in table ""PIC"": " & _
          ex.Message, ex)
      End Try

   End Sub

   ' -- Use this function in case you want to access the database
   ' -- from inside a transaction
   ' --
   Friend Shared Sub Update( _
   ByVal scConnection As SqlClient.SqlConnection, _
    ByVal strfldPICCode As String, _
    ByVal strfldPICName As String _
   )

      ' Updates the name on the caller's open connection without a transaction. The caller owns
      ' the connection, and the row count is ignored as in the other updates.
      Try
         Const strSql As String = _
          "UPDATE [PIC] SET " & _
          "[fldPICName] = @fldPICName " & _
          "WHERE [fldPICCode] = @fldPICCode"

         Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)
            scCmd.CommandTimeout = 30
            scCmd.Parameters.Add("@fldPICCode", SqlDbType.VarChar).Value = strfldPICCode
            scCmd.Parameters.Add("@fldPICName", SqlDbType.VarChar).Value = strfldPICName

            scCmd.ExecuteNonQuery()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
          "clsDbPIC.Update: Error updating record in table ""PIC"": " & _
          ex.Message, ex)
      End Try

   End Sub

   ' -- Use this function in case you want to access the database
   ' -- from inside a transaction
   ' --
   Friend Shared Sub Update( _
   ByVal scConnection As SqlClient.SqlConnection, _
    ByVal drRow As clsDbPIC.clsDrPIC _
   )

      ' Row-based update on the caller's connection. Both the key and the new name are read from
      ' drRow by column name.
      Try
         Const strSql As String = _
          "UPDATE [PIC] SET " & _
          "[fldPICName] = @fldPICName " & _
          "WHERE [fldPICCode] = @fldPICCode"

         Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)
            scCmd.CommandTimeout = 30
            scCmd.Parameters.Add("@fldPICCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPICCode)
            scCmd.Parameters.Add("@fldPICName", SqlDbType.VarChar).Value = drRow(FieldNamefldPICName)

            scCmd.ExecuteNonQuery()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
          "clsDbPIC.Update: Error updating record in table ""PIC"": " & _
          ex.Message, ex)
      End Try

   End Sub

   ' -- Use this function in case you want to access the database
   ' -- from inside a transaction
   ' --
   Friend Shared Sub Update( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal strfldPICCode As String, _
    ByVal ParamArray aspParams As SqlClient.SqlParameter() _
   )

      ' Builds the same dynamic SET list as the self-connecting overload, with the same '@' check
      ' and the same empty-list behavior. The statement then runs on the caller's open connection.
      Dim strSql As String
      Dim alstrSet As New List(Of String)
      Try
         For Each spParam As SqlClient.SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            alstrSet.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
         Next spParam
         strSql = _
          "UPDATE [PIC] SET " & _
          String.Join(", ", alstrSet.ToArray()) & _
          " WHERE [fldPICCode] = @fldPICCode"

         Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)
            scCmd.CommandTimeout = 30
            scCmd.Parameters.Add("@fldPICCode", SqlDbType.VarChar).Value = strfldPICCode
            ' The same SqlParameter ownership rule applies here: the objects stay attached to this
            ' command's collection after the call.
            scCmd.Parameters.AddRange(aspParams)

            scCmd.ExecuteNonQuery()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
          "clsDbPIC.Update: Error updating record in table ""PIC"": " & _
          ex.Message, ex)
      End Try

   End Sub

   ' -- Use this function in case you want to access the database
   ' -- from inside a transaction
   ' --
   Friend Shared Sub Update( _
   ByVal scConnection As SqlClient.SqlConnection, _
   ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal strfldPICCode As String, _
    ByVal strfldPICName As String _
   )

      ' Updates the name inside the caller's transaction. The transaction must belong to
      ' scConnection and still be active.
      Try
         Const strSql As String = _
          "UPDATE [PIC] SET " & _
          "[fldPICName] = @fldPICName " & _
          "WHERE [fldPICCode] = @fldPICCode"

         Using scCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
            scCmd.CommandTimeout = 30
            scCmd.Parameters.Add("@fldPICCode", SqlDbType.VarChar).Value = strfldPICCode
            scCmd.Parameters.Add("@fldPICName", SqlDbType.VarChar).Value = strfldPICName

            scCmd.ExecuteNonQuery()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
          "clsDbPIC.Update: Error updating record in table ""PIC"": " & _
          ex.Message, ex)
      End Try

   End Sub

   ' -- Use this function in case you want to access the database
   ' -- from inside a transaction
   ' --
   Friend Shared Sub Update( _
   ByVal scConnection As SqlClient.SqlConnection, _
   ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal drRow As clsDbPIC.clsDrPIC _
   )

      ' Row-based update enlisted in the caller's transaction. The key and name are taken from
      ' drRow.
      Try
         Const strSql As String = _
          "UPDATE [PIC] SET " & _
          "[fldPICName] = @fldPICName " & _
          "WHERE [fldPICCode] = @fldPICCode"

         Using scCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
            scCmd.CommandTimeout = 30
            scCmd.Parameters.Add("@fldPICCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPICCode)
            scCmd.Parameters.Add("@fldPICName", SqlDbType.VarChar).Value = drRow(FieldNamefldPICName)

            scCmd.ExecuteNonQuery()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
          "clsDbPIC.Update: Error updating record in table ""PIC"": " & _
          ex.Message, ex)
      End Try

   End Sub

   ' -- Use this function in case you want to access the database
   ' -- from inside a transaction
   ' --
   Friend Shared Sub Update( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal strfldPICCode As String, _
    ByVal ParamArray aspParams As SqlClient.SqlParameter() _
   )

      ' Builds the dynamic SET list and runs it inside the caller's transaction. Validation,
      ' column naming and the empty-list outcome match the other ParamArray updates.
      Dim strSql As String
      Dim alstrSet As New List(Of String)
      Try
         For Each spParam As SqlClient.SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            alstrSet.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
         Next spParam
         strSql = _
          "UPDATE [PIC] SET " & _
          String.Join(", ", alstrSet.ToArray()) & _
          " WHERE [fldPICCode] = @fldPICCode"

         Using scCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
            scCmd.CommandTimeout = 30
            scCmd.Parameters.Add("@fldPICCode", SqlDbType.VarChar).Value = strfldPICCode
            scCmd.Parameters.AddRange(aspParams)

            scCmd.ExecuteNonQuery()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
          "clsDbPIC.Update: Error updating record in table ""PIC"": " & _
          ex.Message, ex)
      End Try

   End Sub


   ' ####################################################################
   ' ##
   ' ##    Select Functions
   ' ##
   ' ####################################################################


   ' -- Use this function in case you want to access the database
   ' -- directly from this function and you want to return only
   ' -- one record.
   ' -- This function is useful in case you want to access a row
   ' -- using information NOT from the primary key.
   ' --
   Friend Shared Overloads Function GetDataRow() As clsDbPIC.clsDrPIC

      ' Reads the whole table with no WHERE and no ORDER BY and keeps the first row the server
      ' returns. Which row that is is not defined when the table holds more than one. All the
      ' remaining rows are still fetched and then discarded.
      Dim rtnValue As clsDbPIC.clsDrPIC = Nothing

      Try
         Const strSql As String = _
          "SELECT [fldPICCode], [fldPICName] " & _
          "FROM [PIC]"

         Using scConn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
            scConn.Open()
            Using scCmd As New SqlClient.SqlCommand(strSql, scConn)
               scCmd.CommandTimeout = 30
               Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
                  Using dt As New clsDtPIC
                     sdaAdapter.Fill(dt)
                     ' The cast relies on clsDtPIC producing rows of type clsDrPIC. On an empty
                     ' result rtnValue stays Nothing, and the caller must check for that.
                     If dt.Rows.Count > 0 Then rtnValue = CType(dt.Rows(0), clsDrPIC)
                  End Using
               End Using
            End Using
            scConn.Close()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
          "clsDbPIC.GetDataRow: Error retrieving data from table ""PIC"": " & _
          ex.Message, ex)
      End Try

      Return rtnValue

   End Function

   ' -- Use this function in case you want to access the database
   ' -- directly from this function and you want to return only
   ' -- one record.
   ' -- This function is useful in case you want to access a row
   ' -- using information NOT from the primary key.
   ' --
   Friend Shared Overloads Function GetDataRow( _
    ByVal ParamArray aspParams As SqlClient.SqlParameter() _
   ) As clsDbPIC.clsDrPIC

      ' Filters by equality on every parameter, joined with AND, taking each parameter name
      ' without '@' as the column. For example, "@fldPICName" with the value "Main" gives "SELECT
      ' [fldPICCode], [fldPICName] FROM [PIC] WHERE [fldPICName] = @fldPICName". With no
      ' parameters, no WHERE clause is added and the method behaves like the parameterless
      ' overload.
      Dim rtnValue As clsDbPIC.clsDrPIC = Nothing

      Try
         Dim alstrWhere As New List(Of String)
         Dim strSql As String = _
          "SELECT [fldPICCode], [fldPICName] " & _
          "FROM [PIC]"
         For Each spParam As SqlClient.SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' Trim removes '@' from both ends of the name, unlike the TrimStart used by the
            ' ParamArray updates.
            alstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
         Next spParam
         ' Join is the Visual Basic Strings.Join. Two parameters produce "WHERE [a] = @a AND [b] =
         ' @b".
         If alstrWhere.Count > 0 Then strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

         Using scConn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
            scConn.Open()
            Using scCmd As New SqlClient.SqlCommand(strSql, scConn)
               scCmd.CommandTimeout = 30
               ' The caller's parameter objects are attached directly here too, so the same
               ' single-collection rule applies.
               scCmd.Parameters.AddRange(aspParams)
               Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
                  Using dt As New clsDtPIC
                     sdaAdapter.Fill(dt)
                     If dt.Rows.Count > 0 Then rtnValue = CType(dt.Rows(0), clsDrPIC)
                  End Using
               End Using
            End Using
            scConn.Close()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
          "clsDbPIC.GetDataRow: Error retrieving data from table ""PIC"": " & _
          ex.Message, ex)
      End Try

      Return rtnValue

   End Function

   ' -- Use this function in case you want to access the database
   ' -- directly from this function and you want to return only
   ' -- one record.
   ' -- This function is useful in case you want to access a row
   ' -- using information NOT from the primary key.
   ' --
   Friend Shared Overloads Function GetDataRowLike( _
    ByVal ParamArray aspParams As SqlClient.SqlParameter() _
   ) As clsDbPIC.clsDrPIC

      ' String values are compared with LIKE, so the caller places any % or _ wildcards in the
      ' value itself. For example, "@fldPICName" with "Pump%" gives "WHERE [fldPICName] LIKE
      ' @fldPICName" and matches names that start with Pump. Values of any other type are compared
      ' with '='.
      Dim rtnValue As clsDbPIC.clsDrPIC = Nothing

      Try
         Dim alstrWhere As New List(Of String)
         Dim strSql As String = _
          "SELECT [fldPICCode], [fldPICName] " & _
          "FROM [PIC]"
         For Each spParam As SqlClient.SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' The test is on the runtime type of Value, not on the parameter's SqlDbType. A DBNull
            ' or Nothing value is not a String, so that parameter gets '=' even when it is
            ' declared VarChar.
            If TypeOf spParam.Value Is String Then
               alstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
            Else
               alstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            End If
         Next spParam
         If alstrWhere.Count > 0 Then strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

         Using scConn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
            scConn.Open()
            Using scCmd As New SqlClient.SqlCommand(strSql, scConn)
               scCmd.CommandTimeout = 30
               scCmd.Parameters.AddRange(aspParams)
               Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
                  Using dt As New clsDtPIC
                     sdaAdapter.Fill(dt)
                     ' Only the first match is returned. When several rows fit the pattern, which
                     ' one comes back is not defined because the query has no ORDER BY.
                     If dt.Rows.Count > 0 Then rtnValue = CType(dt.Rows(0), clsDrPIC)
                  End Using
               End Using
            End Using
            scConn.Close()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
          "clsDbPIC.GetDataRow: Error retrieving data from table ""PIC"": " & _
          ex.Message, ex)
      End Try

      Return rtnValue

   End Function

   ' -- Use this function in case you want to access the database
   ' -- directly from this function and you want to return only
   ' -- one record
   ' --
   Friend Shared Overloads Function GetDataRow( _
    ByVal strfldPICCode As String _
   ) As clsDbPIC.clsDrPIC

      ' Looks up one code by equality. When no row has that code, the method returns Nothing.
      Dim rtnValue As clsDbPIC.clsDrPIC = Nothing

      Try
         Const strSql As String = _
          "SELECT [fldPICCode], [fldPICName] " & _
          "FROM [PIC] " & _
          "WHERE [fldPICCode] = @fldPICCode"

         Using scConn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
            scConn.Open()
            Using scCmd As New SqlClient.SqlCommand(strSql, scConn)
               scCmd.CommandTimeout = 30
               ' AddWithValue infers the parameter type from the .NET String, which gives NVarChar
               ' rather than the VarChar the other methods use. A Nothing code leaves Value null,
               ' so the parameter is not sent and the server rejects the query.
               scCmd.Parameters.AddWithValue("@fldPICCode", strfldPICCode)
               Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
                  Using dt As New clsDtPIC
                     sdaAdapter.Fill(dt)
                     If dt.Rows.Count > 0 Then rtnValue = CType(dt.Rows(0), clsDrPIC)
                  End Using
               End Using
            End Using
            scConn.Close()
         End Using
      Catch ex As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
          "clsDbPIC.GetDataRow: Error retrieving data from table ""PIC"": " & _
          ex.Message, ex)
      End Try

      Return rtnValue

   End Function

End Class
