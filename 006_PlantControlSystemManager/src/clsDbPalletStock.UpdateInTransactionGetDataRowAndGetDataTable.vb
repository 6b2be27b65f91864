' Reads and writes rows of the PalletStock table with SqlClient commands whose SQL text is built
' from fixed column lists. Updates run on a connection and optional transaction supplied by the
' caller, and they match one row on the pair fldPalletStockID plus fldPalletStockDateTime. Reads
' open their own connection from Connection.PcsConnectionString and fill a clsDtPalletStock
' through a SqlDataAdapter, then return either that table or its first row cast to
' clsDrPalletStock. The ParamArray overloads turn each SqlParameter name, minus its leading '@',
' into a column name in a SET or WHERE clause, so callers must name parameters after columns. Each
' method rethrows ThreadAbortException as it is and wraps any other failure in an
' ApplicationException that keeps the original as its inner exception.
Option Strict On
Option Explicit On

Imports System.Threading
Imports System.Data.Common
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbPalletStock

#Region " Field Names "

#End Region

#Region " Update + UpdateBy functions "

  ''' <summary>
  ''' Updates a record in the PalletStock table.
  ''' </summary>
  ''' <param name="scConnection">An open SqlConnection.</param>
  ''' <param name="stTransaction">A SqlTransaction or Nothing.</param>
  ''' <param name="lngfldPalletStockID">A Long value for fldPalletStockID.</param>
  ''' <param name="dtfldPalletStockDateTime">A Date value for fldPalletStockDateTime.</param>
  ''' <param name="strfldPalletStockProductCode">A String value for fldPalletStockProductCode.</param>
  ''' <param name="strfldPalletStockProductDescription">A String value for fldPalletStockProductDescription.</param>
  ''' <param name="decfldPalletStockQuantity">A Decimal value for fldPalletStockQuantity.</param>
  ''' <param name="decfldPalletStockWeight">A Decimal value for fldPalletStockWeight.</param>
  ''' <param name="dtfldPalletStockUsedBy">A Date value for fldPalletStockUsedBy.</param>
  ''' <param name="strfldPalletStockBatchNo">A String value for fldPalletStockBatchNo.</param>
  ''' <param name="blnfldPalletStockState">A Boolean value for fldPalletStockState.</param>
  ''' <param name="blnfldPalletStockCompleted">A Boolean value for fldPalletStockCompleted. NULL value allowed.</param>
  ''' <param name="lngfldPalletLocationID">A Long value for fldPalletLocationID. NULL value allowed.</param>
  ''' <param name="strfldPalletStockBayCode">A String value for fldPalletStockBayCode.</param>
  ''' <param name="shtfldOperatorCode">A Short value for fldOperatorCode.</param>
  ''' <param name="strfldPalletStockNote">A String value for fldPalletStockNote.</param>
  ''' <remarks></remarks>
  Friend  Overloads Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                  ByVal lngfldPalletStockID As Long, _
                                  ByVal dtfldPalletStockDateTime As Date, _
                                  ByVal strfldPalletStockProductCode As String, _
                                  ByVal strfldPalletStockProductDescription As String, _
                                  ByVal decfldPalletStockQuantity As Decimal, _
                                  ByVal decfldPalletStockWeight As Decimal, _
                                  ByVal dtfldPalletStockUsedBy As Date, _
                                  ByVal strfldPalletStockBatchNo As String, _
                                  ByVal blnfldPalletStockState As Boolean, _
                                  ByVal blnfldPalletStockCompleted As Nullable(Of Boolean), _
                                  ByVal lngfldPalletLocationID As Nullable(Of Long), _
                                  ByVal strfldPalletStockBayCode As String, _
                                  ByVal shtfldOperatorCode As Short, _
                                  ByVal strfldPalletStockNote As String)

    Try

      ' The key columns appear only in the WHERE clause. This overload therefore rewrites every
      ' other column of the matched row but never changes the ID or the timestamp, and it finds a
      ' row only when both key values match exactly.
      Const strSQL As String = "UPDATE [PalletStock] SET " & _
              "[fldPalletStockProductCode] = @fldPalletStockProductCode, " & _
              "[fldPalletStockProductDescription] = @fldPalletStockProductDescription, " & _
              "[fldPalletStockQuantity] = @fldPalletStockQuantity, " & _
              "[fldPalletStockWeight] = @fldPalletStockWeight, " & _
              "[fldPalletStockUsedBy] = @fldPalletStockUsedBy, " & _
              "[fldPalletStockBatchNo] = @fldPalletStockBatchNo, " & _
              "[fldPalletStockState] = @fldPalletStockState, " & _
              "[fldPalletStockCompleted] = @fldPalletStockCompleted, " & _
              "[fldPalletLocationID] = @fldPalletLocationID, " & _
              "[fldPalletStockBayCode] = @fldPalletStockBayCode, " & _
              "[fldOperatorCode] = @fldOperatorCode, " & _
              "[fldPalletStockNote] = @fldPalletStockNote " & _
              "WHERE [fldPalletStockID] = @fldPalletStockID " & _
              "AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

      ' The command is bound to the caller's connection and transaction, so the connection must
      ' already be open. With Nothing as the transaction, the update runs in autocommit mode; a
      ' transaction from a different connection makes the command throw when it executes.
      Using cmdTx As New SqlCommand(strSQL, scConnection, stTransaction)

        ' Thirty seconds is also the SqlCommand default; every command in this class sets the same
        ' limit.
        cmdTx.CommandTimeout = 30  ' seconds
        cmdTx.Parameters.Add("@fldPalletStockID", SqlDbType.BigInt).Value = lngfldPalletStockID
        ' The timestamp is half of the match key and is sent as SQL datetime, which stores time in
        ' steps of about 3 ms. A Date that was not read back from this column may therefore miss
        ' the row.
        cmdTx.Parameters.Add("@fldPalletStockDateTime", SqlDbType.DateTime).Value = dtfldPalletStockDateTime
        ' The product code is assigned as given. Only the description, batch number, bay code and
        ' note get the mapping from Nothing to DBNull.
        cmdTx.Parameters.Add("@fldPalletStockProductCode", SqlDbType.VarChar).Value = strfldPalletStockProductCode
        ' A Nothing string becomes DBNull.Value, so the column is stored as SQL NULL and not as an
        ' empty string.
        If strfldPalletStockProductDescription Is Nothing Then
          cmdTx.Parameters.Add("@fldPalletStockProductDescription", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdTx.Parameters.Add("@fldPalletStockProductDescription", SqlDbType.VarChar).Value = strfldPalletStockProductDescription
        End If
        ' Quantity and weight are typed Money, which carries four decimal places.
        cmdTx.Parameters.Add("@fldPalletStockQuantity", SqlDbType.Money).Value = decfldPalletStockQuantity
        cmdTx.Parameters.Add("@fldPalletStockWeight", SqlDbType.Money).Value = decfldPalletStockWeight
        cmdTx.Parameters.Add("@fldPalletStockUsedBy", SqlDbType.DateTime).Value = dtfldPalletStockUsedBy
        If strfldPalletStockBatchNo Is Nothing Then
          cmdTx.Parameters.Add("@fldPalletStockBatchNo", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdTx.Parameters.Add("@fldPalletStockBatchNo", SqlDbType.VarChar).Value = strfldPalletStockBatchNo
        End If
        cmdTx.Parameters.Add("@fldPalletStockState", SqlDbType.Bit).Value = blnfldPalletStockState
        ' Is Nothing on a Nullable tests HasValue. When a value is present, it is boxed as its
        ' underlying Boolean, so the Bit parameter receives True or False.
        If blnfldPalletStockCompleted Is Nothing Then
          cmdTx.Parameters.Add("@fldPalletStockCompleted", SqlDbType.Bit).Value = DBNull.Value
        Else
          cmdTx.Parameters.Add("@fldPalletStockCompleted", SqlDbType.Bit).Value = blnfldPalletStockCompleted
        End If
        ' A missing location is stored as NULL. A present value is boxed as a Long for the BigInt
        ' parameter.
        If lngfldPalletLocationID Is Nothing Then
          cmdTx.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = DBNull.Value
        Else
          cmdTx.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = lngfldPalletLocationID
        End If
        If strfldPalletStockBayCode Is Nothing Then
          cmdTx.Parameters.Add("@fldPalletStockBayCode", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdTx.Parameters.Add("@fldPalletStockBayCode", SqlDbType.VarChar).Value = strfldPalletStockBayCode
        End If
        cmdTx.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
        If strfldPalletStockNote Is Nothing Then
          cmdTx.Parameters.Add("@fldPalletStockNote", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdTx.Parameters.Add("@fldPalletStockNote", SqlDbType.VarChar).Value = strfldPalletStockNote
        End If

        ' The affected-row count is discarded. A key pair that matches no row therefore completes
        ' without an exception and changes nothing.
        cmdTx.ExecuteNonQuery()

      End Using 'cmdTx

    Catch ex As ThreadAbortException
      ' Rethrowing ThreadAbortException unwrapped keeps an abort recognisable to callers instead
      ' of turning it into an ApplicationException.
      Throw
    Catch ex As Exception
      ' Any other failure, such as a SQL error or a connection that is not open, is wrapped with
      ' the table name, and the original stays reachable through InnerException.
      Throw New ApplicationException("clsDbPalletStock.Update: Error updating record in table ""PalletStock"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Updates a record in the PalletStock table.
  ''' </summary>
  ''' <param name="scConnection">An open SqlConnection.</param>
  ''' <param name="stTransaction">A SqlTransaction or Nothing.</param>
  ''' <param name="drRow">An PalletStock DataRow.</param>
  ''' <remarks></remarks>
  Friend  Overloads Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                  ByVal drRow As clsDbPalletStock.clsDrPalletStock)

    Try

      ' This is the same statement as the field-by-field overload; only the source of the
      ' parameter values differs.
      Const strSQL As String = "UPDATE [PalletStock] SET " & _
              "[fldPalletStockProductCode] = @fldPalletStockProductCode, " & _
              "[fldPalletStockProductDescription] = @fldPalletStockProductDescription, " & _
              "[fldPalletStockQuantity] = @fldPalletStockQuantity, " & _
              "[fldPalletStockWeight] = @fldPalletStockWeight, " & _
              "[fldPalletStockUsedBy] = @fldPalletStockUsedBy, " & _
              "[fldPalletStockBatchNo] = @fldPalletStockBatchNo, " & _
              "[fldPalletStockState] = @fldPalletStockState, " & _
              "[fldPalletStockCompleted] = @fldPalletStockCompleted, " & _
              "[fldPalletLocationID] = @fldPalletLocationID, " & _
              "[fldPalletStockBayCode] = @fldPalletStockBayCode, " & _
              "[fldOperatorCode] = @fldOperatorCode, " & _
              "[fldPalletStockNote] = @fldPalletStockNote " & _
              "WHERE [fldPalletStockID] = @fldPalletStockID " & _
              "AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

      Using cmdTx As New SqlCommand(strSQL, scConnection, stTransaction)

        cmdTx.CommandTimeout = 30  ' seconds
        ' Values come straight from the typed row by the FieldName keys. DBNull held in a nullable
        ' column is passed on as SQL NULL without the Nothing checks the other overload needs.
        cmdTx.Parameters.Add("@fldPalletStockID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletStockID)
        ' The key values are read with the row's default indexer, which returns the current
        ' version. If the caller edited the ID or timestamp in the row, the WHERE clause looks for
        ' the edited values, not the ones originally loaded.
        cmdTx.Parameters.Add("@fldPalletStockDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldPalletStockDateTime)
        cmdTx.Parameters.Add("@fldPalletStockProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletStockProductCode)
        cmdTx.Parameters.Add("@fldPalletStockProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletStockProductDescription)
        cmdTx.Parameters.Add("@fldPalletStockQuantity", SqlDbType.Money).Value = drRow(FieldNamefldPalletStockQuantity)
        cmdTx.Parameters.Add("@fldPalletStockWeight", SqlDbType.Money).Value = drRow(FieldNamefldPalletStockWeight)
        cmdTx.Parameters.Add("@fldPalletStockUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldPalletStockUsedBy)
        cmdTx.Parameters.Add("@fldPalletStockBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletStockBatchNo)
        cmdTx.Parameters.Add("@fldPalletStockState", SqlDbType.Bit).Value = drRow(FieldNamefldPalletStockState)
        cmdTx.Parameters.Add("@fldPalletStockCompleted", SqlDbType.Bit).Value = drRow(FieldNamefldPalletStockCompleted)
        cmdTx.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletLocationID)
        cmdTx.Parameters.Add("@fldPalletStockBayCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletStockBayCode)
        cmdTx.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
        cmdTx.Parameters.Add("@fldPalletStockNote", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletStockNote)

        ' AcceptChanges is not called, so after a successful update the DataRow still reports its
        ' edits in RowState.
        cmdTx.ExecuteNonQuery()

      End Using 'cmdTx

    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPalletStock.Update: Error updating record in table ""PalletStock"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  '''  Updates a record in the PalletStock table.
  ''' </summary>
  ''' <param name="scConnection">An open SqlConnection instance.</param>
  ''' <param name="lngfldPalletStockID">A Long value for fldPalletStockID.</param>
  ''' <param name="dtfldPalletStockDateTime">A Date value for fldPalletStockDateTime.</param>
  ''' <param name="aspParams">Array of SqlParameters to provide values for specific fields.</param>
  ''' <remarks></remarks>
  Friend  Overloads Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                  ByVal lngfldPalletStockID As Long, _
                                  ByVal dtfldPalletStockDateTime As Date, _
                                  ByVal ParamArray aspParams() As SqlParameter)

    Try

      ' Each caller parameter becomes one SET item named after it. A parameter named
      ' @fldPalletStockNote yields "[fldPalletStockNote] = @fldPalletStockNote", so the name after
      ' the '@' must be an existing column.
      Dim namevaluepairs As New List(Of String)
      For Each sp As SqlParameter In aspParams
        ' A name without the leading '@' is rejected before any SQL runs, because the same name is
        ' both the placeholder and the source of the column name.
        If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        namevaluepairs.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
      Next

      ' With no parameters the SET list is empty. The server then rejects "UPDATE [PalletStock]
      ' SET  WHERE ...", and the error surfaces as the wrapped ApplicationException below.
      Dim strSQL As String = "UPDATE [PalletStock] SET " & String.Join(", ", namevaluepairs.ToArray()) & _
              " WHERE [fldPalletStockID] = @fldPalletStockID" & _
              " AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

      Using cmdTx As New SqlCommand(strSQL, scConnection, stTransaction)

        cmdTx.CommandTimeout = 30  ' seconds
        ' The two key parameters are added before the caller's. A caller parameter also named
        ' @fldPalletStockID or @fldPalletStockDateTime would give the command two parameters with
        ' one name.
        cmdTx.Parameters.Add("@fldPalletStockID", SqlDbType.BigInt).Value = lngfldPalletStockID
        cmdTx.Parameters.Add("@fldPalletStockDateTime", SqlDbType.DateTime).Value = dtfldPalletStockDateTime

        ' AddRange attaches the caller's SqlParameter objects themselves, and ADO.NET lets a
        ' parameter belong to only one collection at a time. Callers should therefore build new
        ' parameters for each call rather than reuse an array. A parameter created from a name and
        ' value alone gets its SQL type inferred from that value.
        cmdTx.Parameters.AddRange(aspParams)

        cmdTx.ExecuteNonQuery()

      End Using 'cmdTx

    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPalletStock.Update: Error updating record in table ""PalletStock"": " & ex.Message, ex)
    End Try

  End Sub


#End Region

#Region " GetDataRow functions "

  ''' <summary>
  ''' Retrieves a specific DataRow from the PalletStock table.
  ''' </summary>
  ''' <returns>A clsDrPalletStock instance or Nothing.</returns>
  ''' <remarks>Returns the "first" row only.</remarks>
  Friend  Overloads Shared Function GetDataRow() As clsDbPalletStock.clsDrPalletStock

    ' Starting as Nothing means an empty table returns Nothing instead of a row.
    GetDataRow = Nothing

    Try

      ' There is no WHERE and no ORDER BY. The whole table is read into memory, and the row
      ' returned is whichever the server sends first, an order the SQL does not fix.
      Const strSQL As String = "SELECT " & _
        "[fldPalletStockID], " & _
        "[fldPalletStockDateTime], " & _
        "[fldPalletStockProductCode], " & _
        "[fldPalletStockProductDescription], " & _
        "[fldPalletStockQuantity], " & _
        "[fldPalletStockWeight], " & _
        "[fldPalletStockUsedBy], " & _
        "[fldPalletStockBatchNo], " & _
        "[fldPalletStockState], " & _
        "[fldPalletStockCompleted], " & _
        "[fldPalletLocationID], " & _
        "[fldPalletStockBayCode], " & _
        "[fldOperatorCode], " & _
        "[fldPalletStockNote] " & _
        "FROM [PalletStock]"

      ' Reads open a fresh connection instead of taking one from the caller. They therefore run
      ' outside any transaction the caller holds on its own connection.
      Using cnTx As New SqlConnection(Connection.PcsConnectionString)
        cnTx.Open()
        Using cmdTx As New SqlCommand(strSQL, cnTx)
          cmdTx.CommandTimeout = 30  ' seconds

          Using daTx As New SqlDataAdapter(cmdTx)
            ' DirectCast on Rows(0) relies on clsDtPalletStock producing clsDrPalletStock rows
            ' when it is filled; a row of another type would raise InvalidCastException, which is
            ' then wrapped below.
            Using dt As New clsDbPalletStock.clsDtPalletStock()
              daTx.Fill(dt)
              If dt.Rows.Count > 0 Then
                GetDataRow = DirectCast(dt.Rows(0), clsDbPalletStock.clsDrPalletStock)
              End If
            End Using 'dt
          End Using 'daTx

        End Using 'cmdTx
        ' Close releases the connection at once. When an exception skips this line, disposal at
        ' End Using still closes it.
        cnTx.Close()
      End Using 'cnTx

    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPalletStock.GetDataRow: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Retrieves a DataRow from the PalletStock table.
  ''' </summary>
  ''' <param name="aspParams">Array of SqlParameters to provide values for specific fields.</param>
  ''' <returns>A clsDrPalletStock instance or Nothing.</returns>
  ''' <remarks>Returns the "first" row only.</remarks>
  Friend  Overloads Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDbPalletStock.clsDrPalletStock

    GetDataRow = Nothing

    Try

      Const strSQLSelect As String = "SELECT " & _
        "[fldPalletStockID], " & _
        "[fldPalletStockDateTime], " & _
        "[fldPalletStockProductCode], " & _
        "[fldPalletStockProductDescription], " & _
        "[fldPalletStockQuantity], " & _
        "[fldPalletStockWeight], " & _
        "[fldPalletStockUsedBy], " & _
        "[fldPalletStockBatchNo], " & _
        "[fldPalletStockState], " & _
        "[fldPalletStockCompleted], " & _
        "[fldPalletLocationID], " & _
        "[fldPalletStockBayCode], " & _
        "[fldOperatorCode], " & _
        "[fldPalletStockNote] " & _
        "FROM [PalletStock]"

      Dim strSQL As String = strSQLSelect

      ' Each parameter becomes an equality test, and the tests are joined with AND. Parameters
      ' @fldPalletStockBatchNo and @fldOperatorCode give "WHERE [fldPalletStockBatchNo] =
      ' @fldPalletStockBatchNo AND [fldOperatorCode] = @fldOperatorCode".
      Dim namevaluepairs As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not (spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Trim removes '@' from both ends of the name, whereas the ParamArray Update uses
        ' TrimStart and strips only the front.
        namevaluepairs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next

      ' With no parameters no WHERE is added, and the call returns the first row of the whole
      ' table, as the parameterless GetDataRow does.
      If namevaluepairs.Count > 0 Then
        strSQL = strSQL & " WHERE " & Join(namevaluepairs.ToArray(), " AND ")
      End If

      Using cnTx As New SqlConnection(Connection.PcsConnectionString)
        cnTx.Open()
        Using cmdTx As New SqlCommand(strSQL, cnTx)
          cmdTx.CommandTimeout = 30  ' seconds

          ' A parameter whose Value is DBNull produces "= NULL", which matches no row under the
          ' default ANSI_NULLS setting, so NULL columns are not found this way.
          cmdTx.Parameters.AddRange(aspParams)

          Using daTx As New SqlDataAdapter(cmdTx)
            Using dt As New clsDbPalletStock.clsDtPalletStock()
              daTx.Fill(dt)
              If dt.Rows.Count > 0 Then
                ' Only the first matching row is kept. Other matches are filled and then dropped,
                ' and no ORDER BY decides which one comes first.
                GetDataRow = DirectCast(dt.Rows(0), clsDbPalletStock.clsDrPalletStock)
              End If
            End Using 'dt
          End Using 'daTx

        End Using 'cmdTx
        cnTx.Close()
      End Using 'cnTx

    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPalletStock.GetDataRow: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Retrieves a DataRow from the PalletStock table.
  ''' </summary>
  ''' <param name="aspParams">Array of SqlParameters to provide values for specific fields.</param>
  ''' <returns>A clsDrPalletStock instance or Nothing.</returns>
  ''' <remarks>A SQL "WHERE [Name] LIKE [@Name]" clause is used for string parameters.</remarks>
  Friend  Overloads Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDbPalletStock.clsDrPalletStock

    GetDataRowLike = Nothing

    Try

      Const strSQLSelect As String = "SELECT " & _
        "[fldPalletStockID], " & _
        "[fldPalletStockDateTime], " & _
        "[fldPalletStockProductCode], " & _
        "[fldPalletStockProductDescription], " & _
        "[fldPalletStockQuantity], " & _
        "[fldPalletStockWeight], " & _
        "[fldPalletStockUsedBy], " & _
        "[fldPalletStockBatchNo], " & _
        "[fldPalletStockState], " & _
        "[fldPalletStockCompleted], " & _
        "[fldPalletLocationID], " & _
        "[fldPalletStockBayCode], " & _
        "[fldOperatorCode], " & _
        "[fldPalletStockNote] " & _
        "FROM [PalletStock]"

      Dim strSQL As String = strSQLSelect

      Dim namevaluepairs As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not (spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The choice depends on the runtime type of Value, not on SqlDbType. A String value gets
        ' LIKE, so the caller places any wildcards: a Value of "PRD%" on
        ' @fldPalletStockProductCode matches every code beginning with PRD. A Long, Date, Boolean,
        ' DBNull or Nothing value gets '=', and '%', '_' or '[' inside a string value act as
        ' patterns, not as literal characters.
        If TypeOf (spParam.Value) Is String Then
          'LIKE comparision for strings
          namevaluepairs.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          'Equal comparison for other data types
          namevaluepairs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next

      If namevaluepairs.Count > 0 Then
        ' Mixed parameters are joined with AND. A String batch number and a Short operator code
        ' give "[fldPalletStockBatchNo] LIKE @fldPalletStockBatchNo AND [fldOperatorCode] =
        ' @fldOperatorCode".
        strSQL = strSQL & " WHERE " & Join(namevaluepairs.ToArray(), " AND ")
      End If

      Using cnTx As New SqlConnection(Connection.PcsConnectionString)
        cnTx.Open()
        Using cmdTx As New SqlCommand(strSQL, cnTx)
          cmdTx.CommandTimeout = 30  ' seconds

          cmdTx.Parameters.AddRange(aspParams)

          Using daTx As New SqlDataAdapter(cmdTx)
            Using dt As New clsDbPalletStock.clsDtPalletStock()
              daTx.Fill(dt)
              If dt.Rows.Count > 0 Then
                ' As in GetDataRow, only the first row of the filled table is returned.
                GetDataRowLike = DirectCast(dt.Rows(0), clsDbPalletStock.clsDrPalletStock)
              End If
            End Using 'dt
          End Using 'daTx

        End Using 'cmdTx
        cnTx.Close()
      End Using 'cnTx

    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPalletStock.GetDataRow: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Retrieves a specific DataRow from the PalletStock table.
  ''' </summary>
  ''' <param name="lngfldPalletStockID">A Long value for fldPalletStockID.</param>
  ''' <param name="dtfldPalletStockDateTime">A Date value for fldPalletStockDateTime.</param>
  ''' <returns>A clsDrPalletStock instance or Nothing.</returns>
  ''' <remarks></remarks>
  Friend  Overloads Shared Function GetDataRow(ByVal lngfldPalletStockID As Long, _
                                           ByVal dtfldPalletStockDateTime As Date) As clsDbPalletStock.clsDrPalletStock

    GetDataRow = Nothing

    Try

      ' The key pair is fixed in the SQL text and matches the WHERE clause of the Update
      ' overloads. A row read this way and passed back to Update therefore targets the same
      ' record.
      Const strSQL As String = "SELECT " & _
        "[fldPalletStockID], " & _
        "[fldPalletStockDateTime], " & _
        "[fldPalletStockProductCode], " & _
        "[fldPalletStockProductDescription], " & _
        "[fldPalletStockQuantity], " & _
        "[fldPalletStockWeight], " & _
        "[fldPalletStockUsedBy], " & _
        "[fldPalletStockBatchNo], " & _
        "[fldPalletStockState], " & _
        "[fldPalletStockCompleted], " & _
        "[fldPalletLocationID], " & _
        "[fldPalletStockBayCode], " & _
        "[fldOperatorCode], " & _
        "[fldPalletStockNote] " & _
        "FROM [PalletStock] " & _
        "WHERE [fldPalletStockID] = @fldPalletStockID " & _
        "AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

      Using cnTx As New SqlConnection(Connection.PcsConnectionString)
        cnTx.Open()
        Using cmdTx As New SqlCommand(strSQL, cnTx)
          cmdTx.CommandTimeout = 30  ' seconds
          ' AddWithValue infers the SQL type from the .NET value: Long maps to BigInt and Date to
          ' DateTime, the same types the Update overloads declare explicitly.
          cmdTx.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
          cmdTx.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)

          Using daTx As New SqlDataAdapter(cmdTx)
            Using dt As New clsDbPalletStock.clsDtPalletStock()
              daTx.Fill(dt)
              If dt.Rows.Count > 0 Then
                GetDataRow = DirectCast(dt.Rows(0), clsDbPalletStock.clsDrPalletStock)
              End If
            End Using 'dt
          End Using 'daTx

        End Using 'cmdTx
        cnTx.Close()
      End Using 'cnTx

    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPalletStock.GetDataRow: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " GetDataTable functions "

  ''' <summary>
  ''' Retrieves all records in the PalletStock table.
  ''' </summary>
  ''' <returns>A clsDtPalletStock instance or Nothing.</returns>
  ''' <remarks></remarks>
  Friend  Overloads Shared Function GetDataTable() As clsDbPalletStock.clsDtPalletStock

    Try

      Const strSQL As String = "SELECT " & _
        "[fldPalletStockID], " & _
        "[fldPalletStockDateTime], " & _
        "[fldPalletStockProductCode], " & _
        "[fldPalletStockProductDescription], " & _
        "[fldPalletStockQuantity], " & _
        "[fldPalletStockWeight], " & _
        "[fldPalletStockUsedBy], " & _
        "[fldPalletStockBatchNo], " & _
        "[fldPalletStockState], " & _
        "[fldPalletStockCompleted], " & _
        "[fldPalletLocationID], " & _
        "[fldPalletStockBayCode], " & _
        "[fldOperatorCode], " & _
        "[fldPalletStockNote] " & _
        "FROM [PalletStock]"

      Using cnTx As New SqlConnection(Connection.PcsConnectionString)
        cnTx.Open()
        Using cmdTx As New SqlCommand(strSQL, cnTx)
          cmdTx.CommandTimeout = 30  ' seconds

          Using da As New SqlDataAdapter(cmdTx)
            ' The table is created here and is not disposed, so the caller owns it. It comes back
            ' empty, not Nothing, when PalletStock has no rows; failures arrive as exceptions
            ' rather than a Nothing result.
            GetDataTable = New clsDbPalletStock.clsDtPalletStock()
            da.Fill(GetDataTable)
          End Using 'da

        End Using 'cmdTx
        cnTx.Close()
      End Using 'cnTx

    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Retrieves all records in the PalletStock table.
  ''' </summary>
  ''' <param name="strOrderBy">A string containing the ORDER BY clause, without the words "ORDER BY".</param>
  ''' <returns>A clsDtPalletStock instance or Nothing.</returns>
  ''' <remarks></remarks>
  Friend  Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbPalletStock.clsDtPalletStock

    ' The SELECT is assembled at run time, with OrderByTerm(strOrderBy) supplying the text after
    ' ORDER BY. A term the server cannot parse makes it reject the statement, and the error
    ' arrives as the wrapped ApplicationException below.
    Try

      ' strOrderBy goes into the SQL text as given, so it must be a valid ORDER BY list such as
      ' "[fldPalletStockDateTime] DESC, [fldPalletStockID]".
      Dim strSQL As String = "SELECT " & _
        "[fldPalletStockID], " & _
        "[fldPalletStockDateTime], " & _
        "[fldPalletStockProductCode], " & _
        "[fldPalletStockProductDescription], " & _
        "[fldPalletStockQuantity], " & _
        "[fldPalletStockWeight], " & _
        "[fldPalletStockUsedBy], " & _
        "[fldPalletStockBatchNo], " & _
        "[fldPalletStockState], " & _
        "[fldPalletStockCompleted], " & _
        "[fldPalletLocationID], " & _
        "[fldPalletStockBayCode], " & _
        "[fldOperatorCode], " & _
        "[fldPalletStockNote] " & _
        "FROM [PalletStock] " & _
        "ORDER BY " & OrderByTerm(strOrderBy)

      Using cnTx As New SqlConnection(Connection.PcsConnectionString)
        cnTx.Open()
        Using cmdTx As New SqlCommand(strSQL, cnTx)
          cmdTx.CommandTimeout = 30  ' seconds

          Using da As New SqlDataAdapter(cmdTx)
            ' Rows arrive in the requested order, and Fill appends them in arrival order, so the
            ' table's row order follows the ORDER BY.
            GetDataTableSort = New clsDbPalletStock.clsDtPalletStock()
            da.Fill(GetDataTableSort)
          End Using 'da

        End Using 'cmdTx
        cnTx.Close()
      End Using 'cnTx

    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Retrieves records from the PalletStock table.
  ''' </summary>
  ''' <param name="aspParams">Array of SqlParameters to provide values for specific fields.</param>
  ''' <returns>A clsDtPalletStock instance or Nothing.</returns>
  ''' <remarks>An SQL "WHERE [Name] = [@Name]" clause is used for all parameters.</remarks>
  Friend  Overloads Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDbPalletStock.clsDtPalletStock

    Try

      Const strSQLSelect As String = "SELECT " & _
        "[fldPalletStockID], " & _
        "[fldPalletStockDateTime], " & _
        "[fldPalletStockProductCode], " & _
        "[fldPalletStockProductDescription], " & _
        "[fldPalletStockQuantity], " & _
        "[fldPalletStockWeight], " & _
        "[fldPalletStockUsedBy], " & _
        "[fldPalletStockBatchNo], " & _
        "[fldPalletStockState], " & _
        "[fldPalletStockCompleted], " & _
        "[fldPalletLocationID], " & _
        "[fldPalletStockBayCode], " & _
        "[fldOperatorCode], " & _
        "[fldPalletStockNote] " & _
        "FROM [PalletStock]"

      Dim strSQL As String = strSQLSelect

      ' Filtering works as in the ParamArray GetDataRow: each parameter adds "[column] = @column",
      ' joined by AND. String values are compared with '=' as well, so no wildcard matching
      ' happens here.
      Dim namevaluepairs As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not (spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        namevaluepairs.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next

      ' With no parameters no WHERE is added, and the whole table is returned, as GetDataTable()
      ' does.
      If namevaluepairs.Count > 0 Then
        strSQL = strSQL & " WHERE " & Join(namevaluepairs.ToArray(), " AND ")
      End If

      Using cnTx As New SqlConnection(Connection.PcsConnectionString)
        cnTx.Open()
        Using cmdTx As New SqlCommand(strSQL, cnTx)
          cmdTx.CommandTimeout = 30  ' seconds

          ' The caller's parameter objects are attached directly, so the same one-collection rule
          ' as in the ParamArray Update applies.
          cmdTx.Parameters.AddRange(aspParams)

          Using da As New SqlDataAdapter(cmdTx)

            GetDataTable = New clsDbPalletStock.clsDtPalletStock()
            ' All matching rows are kept, unlike GetDataRow, which keeps only Rows(0). The table
            ' is returned undisposed for the caller to own.
            da.Fill(GetDataTable)

          End Using 'da

        End Using 'cmdTx
        cnTx.Close()
      End Using 'cnTx

    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPalletStock.GetDataTable: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
    End Try

  End Function

#End Region

End Class
