' Reads and updates rows of the GoodsDespatched table through SqlClient, returning results as the
' typed clsDtGoodsDespatched table or its clsDrGoodsDespatched row. Both Update overloads run on a
' connection and transaction owned by the caller, so the caller opens, commits and rolls back.
' Every read opens its own connection from modGlobals.Connection.PcsConnectionString and closes it
' before returning. The ParamArray overloads build their SET or WHERE text from the parameter
' names. Each method lets ThreadAbortException pass unchanged and wraps any other failure in an
' ApplicationException that keeps the original as InnerException.
Partial Friend NotInheritable Class clsDbGoodsDespatched

#Region " Constants "

#End Region

#Region " Update "

   ''' <summary>
   ''' Update an existing record in the GoodsDespatched table.
   ''' </summary>
   Friend Shared Sub Update( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal drRow As clsDrGoodsDespatched)
      Try
         ' All six non-key columns are overwritten from the row, so a row whose fields were never
         ' filled writes whatever it holds, DBNull included, over the stored values.
         Dim strSQL As String = _
            "UPDATE [GoodsDespatched] " & _
            "SET [fldGoodsDespatchedDate] = @fldGoodsDespatchedDate, " & _
            "[fldGoodsDespatchedOrderNo] = @fldGoodsDespatchedOrderNo, " & _
            "[fldGoodsDespatchedCustomerName] = @fldGoodsDespatchedCustomerName, " & _
            "[fldGoodsDespatchedNote] = @fldGoodsDespatchedNote, " & _
            "[fldOperatorCode] = @fldOperatorCode, " & _
            "[fldGoodsDespatchedProcessed] = @fldGoodsDespatchedProcessed " & _
            "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"
         ' Passing stTransaction ties the command to the caller's unit of work; it must be the
         ' transaction pending on scConnection, and nothing here commits it.
         Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            ' The timeout is in seconds; the same 30 is used by every command in this class.
            cmCommand.CommandTimeout = 30
            ' Values come from the row through the column-name constants, so the key in drRow
            ' picks the record and the other fields supply the new values.
            cmCommand.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = drRow(FieldNamefldGoodsDespatchedID)
            cmCommand.Parameters.Add("@fldGoodsDespatchedDate", SqlDbType.DateTime).Value = drRow(FieldNamefldGoodsDespatchedDate)
            ' The VarChar parameters have no Size, so the length sent is taken from each value.
            cmCommand.Parameters.Add("@fldGoodsDespatchedOrderNo", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedOrderNo)
            cmCommand.Parameters.Add("@fldGoodsDespatchedCustomerName", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedCustomerName)
            cmCommand.Parameters.Add("@fldGoodsDespatchedNote", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsDespatchedNote)
            cmCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
            cmCommand.Parameters.Add("@fldGoodsDespatchedProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsDespatchedProcessed)
            ' The affected-row count is not checked, so an ID that matches no record returns
            ' normally with nothing changed.
            cmCommand.ExecuteNonQuery()
         End Using
      Catch e As Threading.ThreadAbortException
         ' Rethrowing keeps a thread abort as it is, rather than turning it into the
         ' ApplicationException below.
         Throw
      Catch e As Exception
         ' The table name and the server's message go into the text, and the original exception
         ' stays attached as InnerException.
         Throw New ApplicationException("clsDbGoodsDespatched.Update: Error updating record in table ""GoodsDespatched"": " & e.Message, e)
      End Try
   End Sub

   ''' <summary>
   ''' Update an existing record in the GoodsDespatched table.
   ''' </summary>
   Friend Shared Sub Update( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal lngfldGoodsDespatchedID As Int64, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter)
      Try
         ' Holds one "[column] = @param" fragment per caller parameter, which becomes the SET
         ' list.
         Dim alstrParams As New List(Of String)
         For Each spParam As SqlClient.SqlParameter In aspParams
            ' The column name is taken from the parameter name, so a name without '@' is rejected
            ' before any SQL is built.
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' For example, @fldOperatorCode gives "[fldOperatorCode] = @fldOperatorCode"; each
            ' parameter name must be the column name with '@' in front.
            alstrParams.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
         Next
         ' With @fldGoodsDespatchedNote and @fldOperatorCode the text is "UPDATE [GoodsDespatched]
         ' SET [fldGoodsDespatchedNote] = @fldGoodsDespatchedNote, [fldOperatorCode] =
         ' @fldOperatorCode WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"; with no
         ' parameters the SET list is empty, the server rejects the statement, and the caller gets
         ' the ApplicationException.
         Dim strSQL As String = _
            "UPDATE [GoodsDespatched] SET " & _
            String.Join(", ", alstrParams.ToArray) & " " & _
            "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"
         Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            cmCommand.CommandTimeout = 30
            ' The key is bound on its own, so aspParams should hold only the columns to change;
            ' passing @fldGoodsDespatchedID there would also put the key column into the SET list.
            cmCommand.Parameters.Add("@fldGoodsDespatchedID", SqlDbType.BigInt).Value = lngfldGoodsDespatchedID
            ' The caller's SqlParameter objects are added as they are, so the types and values set
            ' by the caller are what the server receives.
            cmCommand.Parameters.AddRange(aspParams)
            cmCommand.ExecuteNonQuery()
         End Using
      Catch e As Threading.ThreadAbortException
         Throw
      Catch e As Exception
         Throw New ApplicationException("clsDbGoodsDespatched.Update: Error updating record in table ""GoodsDespatched"": " & e.Message, e)
      End Try
   End Sub

#End Region

#Region " Get DataRow "

   ''' <summary>
   ''' Retrieve a single row of data from the GoodsDespatched table as a DataRow;
   ''' if no record is found, return Nothing.
   ''' </summary>
   Friend Shared Function GetDataRow() As clsDrGoodsDespatched

      ' Stays Nothing when the query returns no rows, which is the documented "not found" result.
      Dim drData As clsDrGoodsDespatched = Nothing

      Try
         Dim strSQL As String = "SELECT " & _
            "[fldGoodsDespatchedID], " & _
            "[fldGoodsDespatchedDate], " & _
            "[fldGoodsDespatchedOrderNo], " & _
            "[fldGoodsDespatchedCustomerName], " & _
            "[fldGoodsDespatchedNote], " & _
            "[fldOperatorCode], " & _
            "[fldGoodsDespatchedProcessed] " & _
            "FROM [GoodsDespatched]"
         ' Reads use their own connection, so they don't see uncommitted changes from a caller's
         ' transaction on another connection.
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
               cmCommand.CommandTimeout = 30
               Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                  Using dtData As clsDtGoodsDespatched = New clsDtGoodsDespatched()
                     ' Fill loads every row of the table, even though only one is kept.
                     daAdapter.Fill(dtData)
                     ' Only the first row is returned; with no ORDER BY, which row comes first is
                     ' up to the server.
                     If dtData.Rows.Count > 0 Then
                        drData = dtData.Rows(0)
                     End If
                  End Using
               End Using
            End Using
            ' Closing here and again through the Using block is harmless; the Using disposal also
            ' covers the path where an exception is thrown.
            scConnection.Close()
         End Using
      Catch e As Threading.ThreadAbortException
         Throw
      Catch e As Exception
         Throw New ApplicationException("clsDbGoodsDespatched.GetDataRow: Error retrieving data from table ""GoodsDespatched"": " & e.Message, e)
      End Try

      ' Reached only on success; on failure the Catch blocks have already thrown.
      Return drData

   End Function

   ''' <summary>
   ''' Retrieve a single row of data from the GoodsDespatched table as a DataRow;
   ''' if no record is found, return Nothing.
   ''' </summary>
   Friend Shared Function GetDataRow( _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
         As clsDrGoodsDespatched

      ' Nothing until a matching row is found.
      Dim drData As clsDrGoodsDespatched = Nothing

      Try
         Dim strSQL As String
         Dim alstrParams As New List(Of String)
         strSQL = "SELECT " & _
            "[fldGoodsDespatchedID], " & _
            "[fldGoodsDespatchedDate], " & _
            "[fldGoodsDespatchedOrderNo], " & _
            "[fldGoodsDespatchedCustomerName], " & _
            "[fldGoodsDespatchedNote], " & _
            "[fldOperatorCode], " & _
            "[fldGoodsDespatchedProcessed] " & _
            "FROM [GoodsDespatched]"
         ' Each parameter becomes an equality test on the column of the same name, and all tests
         ' are joined with AND.
         For Each spParam As SqlClient.SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' Trim removes '@' from both ends of the name, so "@fldOperatorCode" becomes
            ' "fldOperatorCode".
            alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
         Next
         ' With no parameters no WHERE is added, and the first row of the whole table is returned,
         ' as in the parameterless overload.
         If alstrParams.Count > 0 Then
            ' With @fldOperatorCode and @fldGoodsDespatchedProcessed this appends " WHERE
            ' [fldOperatorCode] = @fldOperatorCode AND [fldGoodsDespatchedProcessed] =
            ' @fldGoodsDespatchedProcessed".
            strSQL &= " WHERE " & Join(alstrParams.ToArray, " AND ")
         End If
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
               cmCommand.CommandTimeout = 30
               ' The same parameter objects that named the columns also carry the values, so the
               ' names in the text and the parameters always agree.
               cmCommand.Parameters.AddRange(aspParams)
               Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                  Using dtData As clsDtGoodsDespatched = New clsDtGoodsDespatched()
                     daAdapter.Fill(dtData)
                     If dtData.Rows.Count > 0 Then
                        ' When several rows match, only the first is returned.
                        drData = dtData.Rows(0)
                     End If
                  End Using
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch e As Threading.ThreadAbortException
         Throw
      Catch e As Exception
         Throw New ApplicationException("clsDbGoodsDespatched.GetDataRow: Error retrieving data from table ""GoodsDespatched"": " & e.Message, e)
      End Try

      Return drData

   End Function

   ''' <summary>
   ''' Retrieve a single row of data from the GoodsDespatched table as a DataRow;
   ''' if no record is found, return Nothing.
   ''' </summary>
   ''' <remarks>SQL WHERE is created using keyword 'AND'!</remarks>
   Friend Shared Function GetDataRowLike( _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
         As clsDrGoodsDespatched

      ' Nothing is the result when no row matches the pattern.
      Dim drData As clsDrGoodsDespatched = Nothing

      Try
         Dim strSQL As String
         Dim alstrParams As New List(Of String)
         strSQL = "SELECT " & _
            "[fldGoodsDespatchedID], " & _
            "[fldGoodsDespatchedDate], " & _
            "[fldGoodsDespatchedOrderNo], " & _
            "[fldGoodsDespatchedCustomerName], " & _
            "[fldGoodsDespatchedNote], " & _
            "[fldOperatorCode], " & _
            "[fldGoodsDespatchedProcessed] " & _
            "FROM [GoodsDespatched]"
         ' Like GetDataRow, except that string values are compared with LIKE instead of "=".
         For Each spParam As SqlClient.SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' The choice depends on the runtime type of Value, not on the parameter's SqlDbType; a
            ' parameter whose Value is DBNull or a number gets "=".
            If TypeOf spParam.Value Is String Then
               ' The caller supplies any wildcards inside the value, e.g. "Smi%" for
               ' @fldGoodsDespatchedCustomerName matches names starting with "Smi"; a value with
               ' no wildcard acts as an exact match.
               alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
               alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
         Next
         If alstrParams.Count > 0 Then
            ' All conditions must hold, so mixing a LIKE pattern and an "=" test narrows the
            ' result, never widens it.
            strSQL &= " WHERE " & Join(alstrParams.ToArray, " AND ")
         End If
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
               cmCommand.CommandTimeout = 30
               ' The values travel as parameters, so '%' and '_' in a value count as LIKE
               ' wildcards, not as SQL text.
               cmCommand.Parameters.AddRange(aspParams)
               Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                  Using dtData As clsDtGoodsDespatched = New clsDtGoodsDespatched()
                     daAdapter.Fill(dtData)
                     If dtData.Rows.Count > 0 Then
                        drData = dtData.Rows(0)
                     End If
                  End Using
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch e As Threading.ThreadAbortException
         Throw
      Catch e As Exception
         Throw New ApplicationException("clsDbGoodsDespatched.GetDataRow: Error retrieving data from table ""GoodsDespatched"": " & e.Message, e)
      End Try

      Return drData

   End Function

   ''' <summary>
   ''' Retrieve a single row of data from the GoodsDespatched table as a DataRow;
   ''' if no record is found, return Nothing.
   ''' </summary>
   Friend Shared Function GetDataRow(ByVal lngfldGoodsDespatchedID As Int64) As clsDrGoodsDespatched

      ' Nothing when no record has this ID.
      Dim drData As clsDrGoodsDespatched = Nothing

      Try
         ' Unlike the ParamArray overloads, the WHERE text is fixed and only the value varies.
         Dim strSQL As String = "SELECT " & _
            "[fldGoodsDespatchedID], " & _
            "[fldGoodsDespatchedDate], " & _
            "[fldGoodsDespatchedOrderNo], " & _
            "[fldGoodsDespatchedCustomerName], " & _
            "[fldGoodsDespatchedNote], " & _
            "[fldOperatorCode], " & _
            "[fldGoodsDespatchedProcessed] " & _
            "FROM [GoodsDespatched] " & _
            "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
               cmCommand.CommandTimeout = 30
               ' AddWithValue infers BigInt from the Int64 argument, matching the explicit type
               ' used by Update.
               cmCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
               Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                  Using dtData As clsDtGoodsDespatched = New clsDtGoodsDespatched()
                     daAdapter.Fill(dtData)
                     ' If several records share the ID, only the first is returned.
                     If dtData.Rows.Count > 0 Then
                        drData = dtData.Rows(0)
                     End If
                  End Using
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch e As Threading.ThreadAbortException
         Throw
      Catch e As Exception
         Throw New ApplicationException("clsDbGoodsDespatched.GetDataRow: Error retrieving data from table ""GoodsDespatched"": " & e.Message, e)
      End Try

      Return drData

   End Function

#End Region

#Region " Get DataTable "

   ''' <summary>
   ''' Retrieve multiple rows of data from the GoodsDespatched table as a DataTable.
   ''' </summary>
   Friend Shared Function GetDataTable() As clsDtGoodsDespatched

      ' Assigned just before Fill, so a successful call never returns Nothing.
      Dim dtData As clsDtGoodsDespatched

      ' Selects the whole table with no filter and no order.
      Try
         Dim strSQL As String = "SELECT " & _
            "[fldGoodsDespatchedID], " & _
            "[fldGoodsDespatchedDate], " & _
            "[fldGoodsDespatchedOrderNo], " & _
            "[fldGoodsDespatchedCustomerName], " & _
            "[fldGoodsDespatchedNote], " & _
            "[fldOperatorCode], " & _
            "[fldGoodsDespatchedProcessed] " & _
            "FROM [GoodsDespatched]"
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
               cmCommand.CommandTimeout = 30
               Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                  ' The table is not inside a Using because it is returned; the caller owns it
                  ' from here.
                  dtData = New clsDtGoodsDespatched()
                  ' Fill adds one row per record, so an empty table gives zero rows, not Nothing.
                  daAdapter.Fill(dtData)
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch e As Threading.ThreadAbortException
         Throw
      Catch e As Exception
         Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & e.Message, e)
      End Try

      ' The table may be empty; callers test Rows.Count rather than comparing with Nothing.
      Return dtData

   End Function

   ''' <summary>
   ''' Retrieve multiple rows of data from the GoodsDespatched table as a DataTable.
   ''' </summary>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtGoodsDespatched

      Dim dtData As clsDtGoodsDespatched

      Try
         ' The sort text comes from OrderByTerm(strOrderBy) and is joined into the SQL as text,
         ' not passed as a parameter.
         Dim strSQL As String = "SELECT " & _
            "[fldGoodsDespatchedID], " & _
            "[fldGoodsDespatchedDate], " & _
            "[fldGoodsDespatchedOrderNo], " & _
            "[fldGoodsDespatchedCustomerName], " & _
            "[fldGoodsDespatchedNote], " & _
            "[fldOperatorCode], " & _
            "[fldGoodsDespatchedProcessed] " & _
            "FROM [GoodsDespatched] " & _
            "ORDER BY " & OrderByTerm(strOrderBy)
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
               cmCommand.CommandTimeout = 30
               Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                  ' A new table is created for each call, so results from earlier calls are never
                  ' mixed in.
                  dtData = New clsDtGoodsDespatched()
                  daAdapter.Fill(dtData)
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch e As Threading.ThreadAbortException
         Throw
      Catch e As Exception
         Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & e.Message, e)
      End Try

      Return dtData

   End Function

   ''' <summary>
   ''' Retrieve multiple rows of data from the GoodsDespatched table as a DataTable.
   ''' </summary>
   Friend Shared Function GetDataTable( _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
         As clsDtGoodsDespatched

      ' Assigned before Fill, so it is set whenever the method returns normally.
      Dim dtData As clsDtGoodsDespatched

      Try
         Dim strSQL As String
         Dim alstrParams As New List(Of String)
         strSQL = "SELECT " & _
            "[fldGoodsDespatchedID], " & _
            "[fldGoodsDespatchedDate], " & _
            "[fldGoodsDespatchedOrderNo], " & _
            "[fldGoodsDespatchedCustomerName], " & _
            "[fldGoodsDespatchedNote], " & _
            "[fldOperatorCode], " & _
            "[fldGoodsDespatchedProcessed] " & _
            "FROM [GoodsDespatched]"
         ' Builds one equality test per parameter, as in GetDataRow with parameters.
         For Each spParam As SqlClient.SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' The parameter name, minus its '@', must be a real column name, or the server rejects
            ' the query.
            alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
         Next
         If alstrParams.Count > 0 Then
            ' With no parameters the whole table is returned unfiltered.
            strSQL &= " WHERE " & Join(alstrParams.ToArray, " AND ")
         End If
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
               cmCommand.CommandTimeout = 30
               ' Parameters are bound after the text is complete; their names must match the
               ' placeholders made above.
               cmCommand.Parameters.AddRange(aspParams)
               Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                  dtData = New clsDtGoodsDespatched()
                  ' Returns all matching rows, in no defined order.
                  daAdapter.Fill(dtData)
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch e As Threading.ThreadAbortException
         Throw
      Catch e As Exception
         Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & e.Message, e)
      End Try

      Return dtData

   End Function

   ''' <summary>
   ''' Retrieve multiple rows of data from the GoodsDespatched table as a DataTable.
   ''' </summary>
   Friend Shared Function GetDataTableSort( _
         ByVal strOrderBy As String, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
         As clsDtGoodsDespatched

      ' Assigned before Fill; the caller receives the filled table.
      Dim dtData As clsDtGoodsDespatched

      Try
         Dim strSQL As String
         Dim alstrParams As New List(Of String)
         strSQL = "SELECT " & _
            "[fldGoodsDespatchedID], " & _
            "[fldGoodsDespatchedDate], " & _
            "[fldGoodsDespatchedOrderNo], " & _
            "[fldGoodsDespatchedCustomerName], " & _
            "[fldGoodsDespatchedNote], " & _
            "[fldOperatorCode], " & _
            "[fldGoodsDespatchedProcessed] " & _
            "FROM [GoodsDespatched]"
         ' The filter is built the same way as in GetDataTable with parameters; only the ORDER BY
         ' is added.
         For Each spParam As SqlClient.SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' Equality only: string values here are matched exactly, not as patterns.
            alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
         Next
         If alstrParams.Count > 0 Then
            strSQL &= " WHERE " & Join(alstrParams.ToArray, " AND ")
         End If
         ' ORDER BY is appended after any WHERE, which SQL requires; with no parameters the result
         ' is the whole table sorted.
         strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
               cmCommand.CommandTimeout = 30
               ' Only the filter values are parameters; the sort term is part of the text.
               cmCommand.Parameters.AddRange(aspParams)
               Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                  dtData = New clsDtGoodsDespatched()
                  daAdapter.Fill(dtData)
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch e As Threading.ThreadAbortException
         Throw
      Catch e As Exception
         Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & e.Message, e)
      End Try

      Return dtData

   End Function

   ''' <summary>
   ''' Retrieve multiple rows of data from the GoodsDespatched table as a DataTable.
   ''' </summary>
   ''' <remarks>SQL WHERE is created using keyword 'AND'!</remarks>
   Friend Shared Function GetDataTableLike( _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
         As clsDtGoodsDespatched

      ' Assigned before Fill; the caller owns the returned table.
      Dim dtData As clsDtGoodsDespatched

      Try
         Dim strSQL As String
         Dim alstrParams As New List(Of String)
         strSQL = "SELECT " & _
            "[fldGoodsDespatchedID], " & _
            "[fldGoodsDespatchedDate], " & _
            "[fldGoodsDespatchedOrderNo], " & _
            "[fldGoodsDespatchedCustomerName], " & _
            "[fldGoodsDespatchedNote], " & _
            "[fldOperatorCode], " & _
            "[fldGoodsDespatchedProcessed] " & _
            "FROM [GoodsDespatched]"
         ' Like GetDataRowLike, but every match is returned instead of the first.
         For Each spParam As SqlClient.SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' A String value gives a LIKE test and anything else gives "=", so @fldOperatorCode
            ' set to 3 and @fldGoodsDespatchedOrderNo set to "A%" give
            ' "[fldGoodsDespatchedOrderNo] LIKE @fldGoodsDespatchedOrderNo AND [fldOperatorCode] =
            ' @fldOperatorCode", in the order the parameters were passed.
            If TypeOf spParam.Value Is String Then
               alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
               alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
         Next
         If alstrParams.Count > 0 Then
            ' Conditions are joined with AND, so a row must meet every pattern and equality to be
            ' returned.
            strSQL &= " WHERE " & Join(alstrParams.ToArray, " AND ")
         End If
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
               cmCommand.CommandTimeout = 30
               ' Wildcards in string values reach the server as parameter data and are read as
               ' LIKE patterns there.
               cmCommand.Parameters.AddRange(aspParams)
               Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                  dtData = New clsDtGoodsDespatched()
                  daAdapter.Fill(dtData)
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch e As Threading.ThreadAbortException
         Throw
      Catch e As Exception
         Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & e.Message, e)
      End Try

      Return dtData

   End Function

   ''' <summary>
   ''' Retrieve multiple rows of data from the GoodsDespatched table as a DataTable.
   ''' </summary>
   ''' <remarks>SQL WHERE is created using keyword 'AND'!</remarks>
   Friend Shared Function GetDataTableLikeSort( _
         ByVal strOrderBy As String, _
         ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
         As clsDtGoodsDespatched

      ' Assigned before Fill; the filled table is returned.
      Dim dtData As clsDtGoodsDespatched

      Try
         Dim strSQL As String
         Dim alstrParams As New List(Of String)
         strSQL = "SELECT " & _
            "[fldGoodsDespatchedID], " & _
            "[fldGoodsDespatchedDate], " & _
            "[fldGoodsDespatchedOrderNo], " & _
            "[fldGoodsDespatchedCustomerName], " & _
            "[fldGoodsDespatchedNote], " & _
            "[fldOperatorCode], " & _
            "[fldGoodsDespatchedProcessed] " & _
            "FROM [GoodsDespatched]"
         ' Combines the LIKE filter of GetDataTableLike with the sort of GetDataTableSort.
         For Each spParam As SqlClient.SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' Only values that are Strings at run time use LIKE; numbers, dates, Booleans and
            ' DBNull use "=".
            If TypeOf spParam.Value Is String Then
               alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
               alstrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
         Next
         If alstrParams.Count > 0 Then
            ' The filter must come before the ORDER BY appended on the next step.
            strSQL &= " WHERE " & Join(alstrParams.ToArray, " AND ")
         End If
         ' The sort term is built by OrderByTerm from strOrderBy and added as text after the
         ' filter.
         strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
               cmCommand.CommandTimeout = 30
               cmCommand.Parameters.AddRange(aspParams)
               Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                  dtData = New clsDtGoodsDespatched()
                  ' Returns every matching row in the requested order; no match gives an empty
                  ' table.
                  daAdapter.Fill(dtData)
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch e As Threading.ThreadAbortException
         Throw
      Catch e As Exception
         Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & e.Message, e)
      End Try

      Return dtData

   End Function

   ''' <summary>
   ''' Retrieve multiple rows of data from the GoodsDespatched table as a DataTable.
   ''' </summary>
   Friend Shared Function GetDataTable(ByVal lngfldGoodsDespatchedID As Int64) As clsDtGoodsDespatched

      ' Assigned before Fill; the table has as many rows as records with this ID.
      Dim dtData As clsDtGoodsDespatched

      Try
         ' Same fixed query as GetDataRow by ID, but every match is kept in a table instead of
         ' only the first row.
         Dim strSQL As String = "SELECT " & _
            "[fldGoodsDespatchedID], " & _
            "[fldGoodsDespatchedDate], " & _
            "[fldGoodsDespatchedOrderNo], " & _
            "[fldGoodsDespatchedCustomerName], " & _
            "[fldGoodsDespatchedNote], " & _
            "[fldOperatorCode], " & _
            "[fldGoodsDespatchedProcessed] " & _
            "FROM [GoodsDespatched] " & _
            "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConnection.Open()
            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
               cmCommand.CommandTimeout = 30
               ' The Int64 argument makes AddWithValue send the value as BigInt, matching the key
               ' column type used in Update.
               cmCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
               Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                  dtData = New clsDtGoodsDespatched()
                  ' When no record has the ID the table is empty, not Nothing.
                  daAdapter.Fill(dtData)
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch e As Threading.ThreadAbortException
         Throw
      Catch e As Exception
         Throw New ApplicationException("clsDbGoodsDespatched.GetDataTable: Error retrieving data from table ""GoodsDespatched"": " & e.Message, e)
      End Try

      ' The caller gets the table and owns it; the connection is already closed at this point.
      Return dtData

   End Function

#End Region

End Class
