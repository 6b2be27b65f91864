' Reads and writes rows of the PosTillCounts table in SQL Server, which has the columns
' TillCountID, fldSalesShiftID, DenominationID, Count, Value and TotalValue. The Update overloads
' rewrite the row chosen by TillCountID. They take either all five other columns, from typed
' arguments or a clsDrPosTillCounts row, or only the columns named by caller-supplied
' SqlParameters. Overloads without a connection argument open their own from
' Connection.PcsConnectionString, while the others run on the caller's open connection and, where
' given, inside the caller's transaction. GetDataRow, GetDataRowLike and the GetDataTable
' functions build a SELECT of the six columns, add an optional WHERE clause built from parameter
' names or an ORDER BY checked against SortListPattern, and fill a clsDtPosTillCounts. Every
' method rethrows ThreadAbortException unchanged and wraps any other error in an
' ApplicationException that names the method and the table.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosTillCounts

  ' --------------------------------------------------------------------------------------- 
  ' Update method
  ' --------------------------------------------------------------------------------------- 

  '''<summary>
  '''  Update PosTillCounts
  ''' </summary>
  Friend Shared Sub Update(ByVal drRow As clsDrPosTillCounts)
    ' Overwrites the five non-key columns of the row whose TillCountID equals the key held in
    ' drRow. It opens and disposes a private connection, so no caller transaction applies. Any
    ' failure other than a thread abort comes back as an ApplicationException whose message starts
    ' with strMethodName and keeps the original as InnerException.
    Const strMethodName As String = "clsDbPosTillCounts.Update"
    Dim strProcName As String
    Dim strConnectionString As String

    Try

      ' The key appears only in the WHERE clause, so TillCountID itself is never changed. If no
      ' row matches, ExecuteNonQuery affects zero rows, its count is not checked, and no error is
      ' raised.
      strProcName = "UPDATE [PosTillCounts] SET" & _
                          " [fldSalesShiftID] = @fldSalesShiftID" & _
                          ", [DenominationID] = @DenominationID" & _
                          ", [Count] = @Count" & _
                          ", [Value] = @Value" & _
                          ", [TotalValue] = @TotalValue" & _
                    " WHERE [TillCountID] = @TillCountID"

      strConnectionString = Connection.PcsConnectionString
      Using scConnection As New SqlConnection(strConnectionString)
        ' The connection must be open before ExecuteNonQuery. The Using blocks close and dispose
        ' the command and connection even when the update throws.
        scConnection.Open()
        Using scCommand As New SqlCommand(strProcName, scConnection)
          ' Each command in this class uses the same 30-second timeout. A slower statement raises
          ' a SqlException, which the general handler below wraps.
          scCommand.CommandTimeout = 30
          ' Values are read from the typed row through the FieldName constants. A DBNull in the
          ' row is sent as SQL NULL, so the table's column rules decide whether it is accepted.
          scCommand.Parameters.Add("@TillCountID", SqlDbType.Int).Value = drRow.Item(FieldNameTillCountID)
          scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldSalesShiftID)
          scCommand.Parameters.Add("@DenominationID", SqlDbType.Int).Value = drRow.Item(FieldNameDenominationID)
          scCommand.Parameters.Add("@Count", SqlDbType.Int).Value = drRow.Item(FieldNameCount)
          scCommand.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow.Item(FieldNameValue)
          scCommand.Parameters.Add("@TotalValue", SqlDbType.Decimal).Value = drRow.Item(FieldNameTotalValue)
          scCommand.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using

    Catch e1 As System.Threading.ThreadAbortException
      ' Rethrowing a thread abort as it is keeps it away from the general handler, so it is never
      ' turned into an ApplicationException.
      Throw

    Catch e2 As Exception
      ' Wrapping keeps e2 as InnerException, so a SqlException's number and details stay available
      ' to callers that unwrap it.
      Throw New System.ApplicationException(strMethodName & ": Error updating record in table ""PosTillCounts"": " & e2.Message, e2)
    End Try
  End Sub

  ' --------------------------------------------------------------------------------------- 
  ' Update method
  ' --------------------------------------------------------------------------------------- 

  '''<summary>
  '''  Update PosTillCounts
  ''' </summary>
  Friend Shared Sub Update( _
          ByVal intTillCountID As Integer, _
          ByVal ParamArray aspParams() As SqlParameter)
    ' Updates only the columns the caller names. Each SqlParameter's name, less its '@', becomes a
    ' column in the SET list, and the parameter itself supplies the value. For example, Update(7,
    ' New SqlParameter("@Count", 3)) runs "UPDATE [PosTillCounts] SET [Count] = @Count WHERE
    ' [TillCountID] = @TillCountID" with @TillCountID = 7.
    Const strMethodName As String = "clsDbPosTillCounts.Update"
    Dim strProcName As String
    Dim strConnectionString As String
    Dim aliUpdateFields As New List(Of String)

    Try

      ' Check for fields to update
      For Each spParam As SqlParameter In aspParams

        ' Check for leading '@' in parameter name
        If Not spParam.ParameterName.StartsWith("@") Then
          ' The name serves as both column and placeholder, so without '@' the generated text
          ' would not refer to a parameter. This throw is inside the Try, so it reaches the caller
          ' wrapped once more by the general handler.
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' TrimStart removes every leading '@', and the rest is bracketed as a column name without
        ' being compared to the table here. The name must therefore match a PosTillCounts column,
        ' or the server rejects the statement.
        aliUpdateFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next

      ' With no parameters the SET list is empty and the server rejects the statement, which
      ' reaches the caller as an ApplicationException. A caller parameter named @TillCountID would
      ' duplicate the key parameter added below, and the command would also fail.
      strProcName = "UPDATE [PosTillCounts] SET " & _
                        String.Join(", ", aliUpdateFields.ToArray) & _
                  " WHERE [TillCountID] = @TillCountID"

      strConnectionString = Connection.PcsConnectionString
      Using scConnection As New SqlConnection(strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strProcName, scConnection)
          scCommand.CommandTimeout = 30
          ' The key is always bound as Int here; the caller's parameters supply only the SET
          ' values.
          scCommand.Parameters.Add("@TillCountID", SqlDbType.Int).Value = intTillCountID
          ' AddRange puts the caller's SqlParameter objects into this command's collection.
          ' SqlClient refuses to place a parameter in a second collection, so new parameter
          ' objects are needed for each call.
          scCommand.Parameters.AddRange(aspParams)
          scCommand.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using

    Catch e1 As System.Threading.ThreadAbortException
      Throw

    Catch e2 As Exception
      Throw New System.ApplicationException(strMethodName & ": Error updating record in table ""PosTillCounts"": " & e2.Message, e2)
    End Try
  End Sub

  ' --------------------------------------------------------------------------------------- 
  ' Update method
  ' --------------------------------------------------------------------------------------- 

  '''<summary>
  '''  Update PosTillCounts
  ''' </summary>
  Friend Shared Sub Update( _
          ByVal scConnection As SqlConnection, _
          ByVal intTillCountID As Integer, _
          ByVal lngfldSalesShiftID As Long, _
          ByVal intDenominationID As Integer, _
          ByVal intCount As Integer, _
          ByVal decValue As Decimal, _
          ByVal decTotalValue As Decimal)
    ' Performs the same full-row update with the values passed as arguments, but on the caller's
    ' connection, which must already be open. This method neither opens nor closes it, so several
    ' calls can share one connection.
    Const strMethodName As String = "clsDbPosTillCounts.Update"
    Dim strProcName As String

    Try

      strProcName = "UPDATE [PosTillCounts] SET" & _
                          " [fldSalesShiftID] = @fldSalesShiftID" & _
                          ", [DenominationID] = @DenominationID" & _
                          ", [Count] = @Count" & _
                          ", [Value] = @Value" & _
                          ", [TotalValue] = @TotalValue" & _
                    " WHERE [TillCountID] = @TillCountID"

      ' No transaction is given to this command. If the caller has begun a local transaction on
      ' this connection, SqlClient refuses to execute it, and the overload taking a SqlTransaction
      ' is needed instead.
      Using scCommand As New SqlCommand(strProcName, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@TillCountID", SqlDbType.Int).Value = intTillCountID
        ' fldSalesShiftID is bound as BigInt to match its Long argument, while the key and
        ' DenominationID are Int.
        scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
        scCommand.Parameters.Add("@DenominationID", SqlDbType.Int).Value = intDenominationID
        scCommand.Parameters.Add("@Count", SqlDbType.Int).Value = intCount
        scCommand.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
        scCommand.Parameters.Add("@TotalValue", SqlDbType.Decimal).Value = decTotalValue
        scCommand.ExecuteNonQuery()
      End Using

    Catch e1 As System.Threading.ThreadAbortException
      Throw

    Catch e2 As Exception
      Throw New System.ApplicationException(strMethodName & ": Error updating record in table ""PosTillCounts"": " & e2.Message, e2)
    End Try
  End Sub

  ' --------------------------------------------------------------------------------------- 
  ' Update method
  ' --------------------------------------------------------------------------------------- 

  '''<summary>
  '''  Update PosTillCounts
  ''' </summary>
  Friend Shared Sub Update( _
          ByVal scConnection As SqlConnection, _
          ByVal drRow As clsDrPosTillCounts)
    ' Uses the caller's open connection and takes all six values, key included, from drRow. The
    ' row updated is whichever TillCountID drRow currently holds.
    Const strMethodName As String = "clsDbPosTillCounts.Update"
    Dim strProcName As String

    Try

      strProcName = "UPDATE [PosTillCounts] SET" & _
                          " [fldSalesShiftID] = @fldSalesShiftID" & _
                          ", [DenominationID] = @DenominationID" & _
                          ", [Count] = @Count" & _
                          ", [Value] = @Value" & _
                          ", [TotalValue] = @TotalValue" & _
                    " WHERE [TillCountID] = @TillCountID"

      Using scCommand As New SqlCommand(strProcName, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@TillCountID", SqlDbType.Int).Value = drRow.Item(FieldNameTillCountID)
        scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldSalesShiftID)
        scCommand.Parameters.Add("@DenominationID", SqlDbType.Int).Value = drRow.Item(FieldNameDenominationID)
        scCommand.Parameters.Add("@Count", SqlDbType.Int).Value = drRow.Item(FieldNameCount)
        scCommand.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow.Item(FieldNameValue)
        scCommand.Parameters.Add("@TotalValue", SqlDbType.Decimal).Value = drRow.Item(FieldNameTotalValue)
        scCommand.ExecuteNonQuery()
      End Using

    Catch e1 As System.Threading.ThreadAbortException
      Throw

    Catch e2 As Exception
      Throw New System.ApplicationException(strMethodName & ": Error updating record in table ""PosTillCounts"": " & e2.Message, e2)
    End Try
  End Sub

  ' --------------------------------------------------------------------------------------- 
  ' Update method
  ' --------------------------------------------------------------------------------------- 

  '''<summary>
  '''  Update PosTillCounts
  ''' </summary>
  Friend Shared Sub Update( _
          ByVal scConnection As SqlConnection, _
          ByVal intTillCountID As Integer, _
          ByVal ParamArray aspParams() As SqlParameter)
    ' Column-list update on the caller's open connection. It builds the SET list from parameter
    ' names exactly as the connection-less overload does, but leaves the connection's lifetime to
    ' the caller.
    Const strMethodName As String = "clsDbPosTillCounts.Update"
    Dim strProcName As String
    Dim aliUpdateFields As New List(Of String)

    Try

      ' Check for fields to update
      For Each spParam As SqlParameter In aspParams

        ' Check for leading '@' in parameter name
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Example: parameters @Value = 2.5D and @TotalValue = 25D give "SET [Value] = @Value,
        ' [TotalValue] = @TotalValue", joined with commas in the order passed.
        aliUpdateFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next

      strProcName = "UPDATE [PosTillCounts] SET " & _
                        String.Join(", ", aliUpdateFields.ToArray) & _
                  " WHERE [TillCountID] = @TillCountID"

      Using scCommand As New SqlCommand(strProcName, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@TillCountID", SqlDbType.Int).Value = intTillCountID
        scCommand.Parameters.AddRange(aspParams)
        scCommand.ExecuteNonQuery()
      End Using

    Catch e1 As System.Threading.ThreadAbortException
      Throw

    Catch e2 As Exception
      Throw New System.ApplicationException(strMethodName & ": Error updating record in table ""PosTillCounts"": " & e2.Message, e2)
    End Try
  End Sub

  ' --------------------------------------------------------------------------------------- 
  ' Update method
  ' --------------------------------------------------------------------------------------- 

  '''<summary>
  '''  Update PosTillCounts
  ''' </summary>
  Friend Shared Sub Update( _
          ByVal scConnection As SqlConnection, _
          ByVal stTransaction As SqlTransaction, _
          ByVal intTillCountID As Integer, _
          ByVal lngfldSalesShiftID As Long, _
          ByVal intDenominationID As Integer, _
          ByVal intCount As Integer, _
          ByVal decValue As Decimal, _
          ByVal decTotalValue As Decimal)
    ' Runs the full-row update inside the caller's transaction. The change becomes permanent only
    ' when the caller commits and is undone on rollback, and the transaction must belong to
    ' scConnection.
    Const strMethodName As String = "clsDbPosTillCounts.Update"
    Dim strProcName As String

    Try

      strProcName = "UPDATE [PosTillCounts] SET" & _
                          " [fldSalesShiftID] = @fldSalesShiftID" & _
                          ", [DenominationID] = @DenominationID" & _
                          ", [Count] = @Count" & _
                          ", [Value] = @Value" & _
                          ", [TotalValue] = @TotalValue" & _
                    " WHERE [TillCountID] = @TillCountID"

      ' Passing stTransaction enlists the command. A transaction belonging to another connection
      ' makes SqlClient throw before anything is sent, and the handler below wraps that error.
      Using scCommand As New SqlCommand(strProcName, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@TillCountID", SqlDbType.Int).Value = intTillCountID
        scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
        scCommand.Parameters.Add("@DenominationID", SqlDbType.Int).Value = intDenominationID
        scCommand.Parameters.Add("@Count", SqlDbType.Int).Value = intCount
        scCommand.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
        scCommand.Parameters.Add("@TotalValue", SqlDbType.Decimal).Value = decTotalValue
        scCommand.ExecuteNonQuery()
      End Using

    Catch e1 As System.Threading.ThreadAbortException
      Throw

    Catch e2 As Exception
      Throw New System.ApplicationException(strMethodName & ": Error updating record in table ""PosTillCounts"": " & e2.Message, e2)
    End Try
  End Sub

  ' --------------------------------------------------------------------------------------- 
  ' Update method
  ' --------------------------------------------------------------------------------------- 

  '''<summary>
  '''  Update PosTillCounts
  ''' </summary>
  Friend Shared Sub Update( _
          ByVal scConnection As SqlConnection, _
          ByVal stTransaction As SqlTransaction, _
          ByVal drRow As clsDrPosTillCounts)
    ' Transactional form of the typed-row update. The key and values come from drRow, while commit
    ' and rollback stay with the caller.
    Const strMethodName As String = "clsDbPosTillCounts.Update"
    Dim strProcName As String

    Try

      strProcName = "UPDATE [PosTillCounts] SET" & _
                          " [fldSalesShiftID] = @fldSalesShiftID" & _
                          ", [DenominationID] = @DenominationID" & _
                          ", [Count] = @Count" & _
                          ", [Value] = @Value" & _
                          ", [TotalValue] = @TotalValue" & _
                    " WHERE [TillCountID] = @TillCountID"

      ' On failure the exception is wrapped and rethrown, but the transaction is left as it is;
      ' rolling it back is up to the caller.
      Using scCommand As New SqlCommand(strProcName, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@TillCountID", SqlDbType.Int).Value = drRow.Item(FieldNameTillCountID)
        scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldSalesShiftID)
        scCommand.Parameters.Add("@DenominationID", SqlDbType.Int).Value = drRow.Item(FieldNameDenominationID)
        scCommand.Parameters.Add("@Count", SqlDbType.Int).Value = drRow.Item(FieldNameCount)
        scCommand.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow.Item(FieldNameValue)
        scCommand.Parameters.Add("@TotalValue", SqlDbType.Decimal).Value = drRow.Item(FieldNameTotalValue)
        scCommand.ExecuteNonQuery()
      End Using

    Catch e1 As System.Threading.ThreadAbortException
      Throw

    Catch e2 As Exception
      Throw New System.ApplicationException(strMethodName & ": Error updating record in table ""PosTillCounts"": " & e2.Message, e2)
    End Try
  End Sub

  ' --------------------------------------------------------------------------------------- 
  ' Update method
  ' --------------------------------------------------------------------------------------- 

  '''<summary>
  '''  Update PosTillCounts
  ''' </summary>
  Friend Shared Sub Update( _
          ByVal scConnection As SqlConnection, _
          ByVal stTransaction As SqlTransaction, _
          ByVal intTillCountID As Integer, _
          ByVal ParamArray aspParams() As SqlParameter)
    ' Transactional column-list update. It combines the SET list built from parameter names with
    ' enlistment in stTransaction, so partial updates of several rows can be committed together.
    Const strMethodName As String = "clsDbPosTillCounts.Update"
    Dim strProcName As String
    Dim aliUpdateFields As New List(Of String)

    Try

      ' Check for fields to update
      For Each spParam As SqlParameter In aspParams

        ' Check for leading '@' in parameter name
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Same rule as the other column-list overloads: one "[Column] = @Column" entry per
        ' parameter, in the order given.
        aliUpdateFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next

      strProcName = "UPDATE [PosTillCounts] SET " & _
                        String.Join(", ", aliUpdateFields.ToArray) & _
                  " WHERE [TillCountID] = @TillCountID"

      Using scCommand As New SqlCommand(strProcName, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@TillCountID", SqlDbType.Int).Value = intTillCountID
        scCommand.Parameters.AddRange(aspParams)
        scCommand.ExecuteNonQuery()
      End Using

    Catch e1 As System.Threading.ThreadAbortException
      Throw

    Catch e2 As Exception
      Throw New System.ApplicationException(strMethodName & ": Error updating record in table ""PosTillCounts"": " & e2.Message, e2)
    End Try
  End Sub

  ' --------------------------------------------------------------------------------------- 
  ' GetDataRow methods
  ' --------------------------------------------------------------------------------------- 

  '''<summary>
  '''  GetDataRow method for PosTillCounts
  ''' </summary>
  Friend Shared Function GetDataRow() As clsDrPosTillCounts
    ' Returns the first row the server yields for an unfiltered SELECT, or Nothing if the table is
    ' empty. Without ORDER BY, SQL does not fix which row comes first.
    Const strMethodName As String = "clsDbPosTillCounts.GetDataRow"
    Dim strProcName As String
    Dim strConnectionString As String

    Try
      ' The column list is identical in every SELECT here, so the typed table always receives the
      ' same six columns in the same order.
      strProcName = "SELECT" & _
                        " [TillCountID]" & _
                        ", [fldSalesShiftID]" & _
                        ", [DenominationID]" & _
                        ", [Count]" & _
                        ", [Value]" & _
                        ", [TotalValue]" & _
                  " FROM [PosTillCounts]"

      strConnectionString = Connection.PcsConnectionString
      Using scConnection As New SqlConnection(strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strProcName, scConnection)
          scCommand.CommandTimeout = 30
          ' The adapter runs the command and loads the result. Because the connection is already
          ' open, Fill leaves it open for the outer Using to dispose.
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            Using dtPosTillCounts As New clsDtPosTillCounts
              sdaDataAdapter.Fill(dtPosTillCounts)
              ' Zero rows means no match, which is reported as Nothing rather than as an
              ' exception, so callers must test the result.
              If dtPosTillCounts.Rows.Count > 0 Then
                ' The cast relies on clsDtPosTillCounts creating its rows as clsDrPosTillCounts.
                Return CType(dtPosTillCounts.Rows(0), clsDrPosTillCounts)
              Else
                Return Nothing
              End If
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch e1 As System.Threading.ThreadAbortException
      Throw

    Catch e2 As Exception
      Throw New System.ApplicationException(strMethodName & ": Error retrieving data from table ""PosTillCounts"": " & e2.Message, e2)
    End Try
  End Function

  '''<summary>
  '''  GetDataRow method for PosTillCounts
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrPosTillCounts
    ' Returns the first row that matches all the given parameters, each compared for equality with
    ' the column of the same name. With no parameters it behaves like the parameterless
    ' GetDataRow.
    Dim aliWhereFields As New List(Of String)
    Const strMethodName As String = "clsDbPosTillCounts.GetDataRow"
    Dim strProcName As String
    Dim strConnectionString As String

    Try
      strProcName = "SELECT" & _
                        " [TillCountID]" & _
                        ", [fldSalesShiftID]" & _
                        ", [DenominationID]" & _
                        ", [Count]" & _
                        ", [Value]" & _
                        ", [TotalValue]" & _
                  " FROM [PosTillCounts]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Trim removes '@' from both ends, so "@Count" becomes "[Count] = @Count". Conditions are
        ' joined with AND, so "@fldSalesShiftID" and "@DenominationID" give "[fldSalesShiftID] =
        ' @fldSalesShiftID AND [DenominationID] = @DenominationID".
        aliWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next

      ' WHERE is appended only when at least one condition exists, so an empty parameter list
      ' still yields a valid SELECT.
      If aliWhereFields.Count > 0 Then
        strProcName &= " WHERE " & Join(aliWhereFields.ToArray, " AND ")
      End If

      strConnectionString = Connection.PcsConnectionString
      Using scConnection As New SqlConnection(strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strProcName, scConnection)
          scCommand.CommandTimeout = 30
          ' Each placeholder in the WHERE clause binds to the caller's parameter of the same name.
          ' A DBNull value produces "= NULL", which matches no rows under default ANSI null
          ' handling, so the result is Nothing.
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            Using dtPosTillCounts As New clsDtPosTillCounts
              sdaDataAdapter.Fill(dtPosTillCounts)
              If dtPosTillCounts.Rows.Count > 0 Then
                Return CType(dtPosTillCounts.Rows(0), clsDrPosTillCounts)
              Else
                Return Nothing
              End If
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch e1 As System.Threading.ThreadAbortException
      Throw

    Catch e2 As Exception
      Throw New System.ApplicationException(strMethodName & ": Error retrieving data from table ""PosTillCounts"": " & e2.Message, e2)
    End Try
  End Function

  '''<summary>
  '''  GetDataRowLike method for PosTillCounts
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrPosTillCounts
    ' Works like the filtered GetDataRow, except that a parameter whose Value is a String is
    ' compared with LIKE, so the caller can use % and _ wildcards in it.
    Dim aliWhereFields As New List(Of String)
    Const strMethodName As String = "clsDbPosTillCounts.GetDataRow"
    Dim strProcName As String
    Dim strConnectionString As String

    Try
      strProcName = "SELECT" & _
                        " [TillCountID]" & _
                        ", [fldSalesShiftID]" & _
                        ", [DenominationID]" & _
                        ", [Count]" & _
                        ", [Value]" & _
                        ", [TotalValue]" & _
                  " FROM [PosTillCounts]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' The choice depends on the runtime type of Value, not on SqlDbType. A String "1%" gives
        ' "[Column] LIKE @Column", while an Integer 5 gives "[Column] = @Column".
        If TypeOf spParam.Value Is String Then
          aliWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          aliWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next

      If aliWhereFields.Count > 0 Then
        strProcName &= " WHERE " & Join(aliWhereFields.ToArray, " AND ")
      End If

      strConnectionString = Connection.PcsConnectionString
      Using scConnection As New SqlConnection(strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strProcName, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            Using dtPosTillCounts As New clsDtPosTillCounts
              sdaDataAdapter.Fill(dtPosTillCounts)
              If dtPosTillCounts.Rows.Count > 0 Then
                Return CType(dtPosTillCounts.Rows(0), clsDrPosTillCounts)
              Else
                Return Nothing
              End If
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch e1 As System.Threading.ThreadAbortException
      Throw

    Catch e2 As Exception
      Throw New System.ApplicationException(strMethodName & ": Error retrieving data from table ""PosTillCounts"": " & e2.Message, e2)
    End Try
  End Function

  '''<summary>
  '''  GetDataRow method for PosTillCounts
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal intTillCountID As Integer) As clsDrPosTillCounts
    ' Fetches the row by its key and returns Nothing when no row has that TillCountID.
    Const strMethodName As String = "clsDbPosTillCounts.GetDataRow"
    Dim strProcName As String
    Dim strConnectionString As String

    Try
      strProcName = "SELECT" & _
                        " [TillCountID]" & _
                        ", [fldSalesShiftID]" & _
                        ", [DenominationID]" & _
                        ", [Count]" & _
                        ", [Value]" & _
                        ", [TotalValue]" & _
                  " FROM [PosTillCounts]" & _
                  " WHERE [TillCountID] = @TillCountID"

      strConnectionString = Connection.PcsConnectionString
      Using scConnection As New SqlConnection(strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strProcName, scConnection)
          scCommand.CommandTimeout = 30
          ' AddWithValue infers the type from the Integer argument, so @TillCountID is sent as
          ' Int, the same type the Update overloads use for the key.
          scCommand.Parameters.AddWithValue("@TillCountID", intTillCountID)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            Using dtPosTillCounts As New clsDtPosTillCounts
              sdaDataAdapter.Fill(dtPosTillCounts)
              If dtPosTillCounts.Rows.Count > 0 Then
                Return CType(dtPosTillCounts.Rows(0), clsDrPosTillCounts)
              Else
                Return Nothing
              End If
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch e1 As System.Threading.ThreadAbortException
      Throw

    Catch e2 As Exception
      Throw New System.ApplicationException(strMethodName & ": Error retrieving data from table ""PosTillCounts"": " & e2.Message, e2)
    End Try
  End Function

  ' --------------------------------------------------------------------------------------- 
  ' GetDataTable methods
  ' --------------------------------------------------------------------------------------- 

  '''<summary>
  '''  GetDataTable method for PosTillCounts
  ''' </summary>
  Friend Shared Function GetDataTable() As clsDtPosTillCounts
    ' Loads every row of the table into a new clsDtPosTillCounts. On success the result is never
    ' Nothing, though it may be empty.
    Const strMethodName As String = "clsDbPosTillCounts.GetDataTable"
    Dim strProcName As String
    Dim strConnectionString As String

    Try
      strProcName = "SELECT" & _
                        " [TillCountID]" & _
                        ", [fldSalesShiftID]" & _
                        ", [DenominationID]" & _
                        ", [Count]" & _
                        ", [Value]" & _
                        ", [TotalValue]" & _
                  " FROM [PosTillCounts]"

      strConnectionString = Connection.PcsConnectionString
      Using scConnection As New SqlConnection(strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strProcName, scConnection)
          scCommand.CommandTimeout = 30
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            ' The table is not in a Using block because it is returned, and the caller takes over
            ' its disposal.
            Dim dtPosTillCounts = New clsDtPosTillCounts
            sdaDataAdapter.Fill(dtPosTillCounts)
            Return dtPosTillCounts
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch e1 As System.Threading.ThreadAbortException
      Throw

    Catch e2 As Exception
      Throw New System.ApplicationException(strMethodName & ": Error retrieving data from table ""PosTillCounts"": " & e2.Message, e2)
    End Try
  End Function

  '''<summary>
  '''  GetDataTableSort method for PosTillCounts
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtPosTillCounts
    ' Returns all rows ordered by strOrderBy. An ORDER BY list cannot be passed as a SQL
    ' parameter, so it is appended to the statement text, which is why it is validated first.
    ' Nothing is refused here instead of being handed to Regex.IsMatch.
    Const strMethodName As String = "clsDbPosTillCounts.GetDataTable"
    Dim strProcName As String
    Dim strConnectionString As String

    Try
      ' Only column names, brackets, commas and sort directions are allowed
      If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListPattern) Then
        ' This throw is inside the Try, so the caller receives it wrapped a second time by the
        ' general handler, with this message in the inner exception.
        Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
      End If

      ' Example: if "[Count] DESC, [DenominationID]" passes the pattern, the statement ends with
      ' "FROM [PosTillCounts] ORDER BY [Count] DESC, [DenominationID]".
      strProcName = "SELECT" & _
                        " [TillCountID]" & _
                        ", [fldSalesShiftID]" & _
                        ", [DenominationID]" & _
                        ", [Count]" & _
                        ", [Value]" & _
                        ", [TotalValue]" & _
                  " FROM [PosTillCounts] ORDER BY " & strOrderBy

      strConnectionString = Connection.PcsConnectionString
      Using scConnection As New SqlConnection(strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strProcName, scConnection)
          scCommand.CommandTimeout = 30
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            Dim dtPosTillCounts = New clsDtPosTillCounts
            sdaDataAdapter.Fill(dtPosTillCounts)
            Return dtPosTillCounts
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch e1 As System.Threading.ThreadAbortException
      Throw

    Catch e2 As Exception
      Throw New System.ApplicationException(strMethodName & ": Error retrieving data from table ""PosTillCounts"": " & e2.Message, e2)
    End Try
  End Function

  '''<summary>
  '''  GetDataTable method for PosTillCounts
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtPosTillCounts
    ' Returns every row that matches all the given parameters by equality. With no parameters it
    ' returns the whole table, like GetDataTable().
    Dim aliWhereFields As New List(Of String)
    Const strMethodName As String = "clsDbPosTillCounts.GetDataTable"
    Dim strProcName As String
    Dim strConnectionString As String

    Try
      strProcName = "SELECT" & _
                        " [TillCountID]" & _
                        ", [fldSalesShiftID]" & _
                        ", [DenominationID]" & _
                        ", [Count]" & _
                        ", [Value]" & _
                        ", [TotalValue]" & _
                  " FROM [PosTillCounts]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Uses the same name-to-column mapping as GetDataRow: "@DenominationID" becomes
        ' "[DenominationID] = @DenominationID", and several conditions are joined with AND.
        aliWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next

      If aliWhereFields.Count > 0 Then
        strProcName &= " WHERE " & Join(aliWhereFields.ToArray, " AND ")
      End If

      strConnectionString = Connection.PcsConnectionString
      Using scConnection As New SqlConnection(strConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strProcName, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            Dim dtPosTillCounts = New clsDtPosTillCounts
            sdaDataAdapter.Fill(dtPosTillCounts)
            ' When no row matches, an empty table is returned rather than Nothing, so callers
            ' check Rows.Count.
            Return dtPosTillCounts
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch e1 As System.Threading.ThreadAbortException
      Throw

    Catch e2 As Exception
      Throw New System.ApplicationException(strMethodName & ": Error retrieving data from table ""PosTillCounts"": " & e2.Message, e2)
    End Try
  End Function

End Class
