' Reads and writes rows of the KillDamage SQL table through ADO.NET, returning results as the
' typed clsDtKillDamage table and clsDrKillDamage row. The Update overloads run on a connection,
' and optionally a transaction, that the caller supplies and keeps open. Every read opens its own
' connection from modGlobals.Connection.PcsConnectionString and closes it before returning. Many
' overloads turn SqlParameter names into column conditions, so each parameter name must be "@"
' plus a column name, and sort text goes through CheckedOrderBy before it is placed after ORDER
' BY. Failures other than thread aborts are rethrown as ApplicationException carrying the method
' name and the inner error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKillDamage

#Region "Constants"

#End Region ' Constants

#Region "Methods: Update"

  '**
  '** Updates a row in the "KillDamage" table.
  '** 
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldKillDamageID As Long, ByVal ParamArray aspParams() As SqlParameter)
    ' Runs on the caller's connection, which must already be open; this method neither opens nor
    ' closes it. Without a transaction argument, the command is valid only while that connection
    ' has no pending local transaction.
    Try
      ' Create a list of fields for the UPDATE statement.
      Dim aryBuffer As New List(Of String)
      ' Each parameter name becomes one SET item, so "@fldKillDamageActive" gives
      ' "[fldKillDamageActive] = @fldKillDamageActive". A name must therefore equal a column name
      ' once its leading "@" is removed.
      For Each p As SqlParameter In aspParams
        ' The check runs before any SQL is sent, so one bad name cancels the whole update. The
        ' exception thrown here is caught below and wrapped like any other failure.
        If p.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
        aryBuffer.Add("[" & p.ParameterName.TrimStart("@"c) & "] = " & p.ParameterName)
      Next
      ' With parameters @fldKillDamageDescription and @fldKillDamageActive, the text is "UPDATE
      ' [KillDamage] SET [fldKillDamageDescription] = @fldKillDamageDescription,
      ' [fldKillDamageActive] = @fldKillDamageActive WHERE [fldKillDamageID] = @fldKillDamageID".
      ' With no parameters the SET list is empty, the server rejects the statement, and the error
      ' surfaces as the wrapped ApplicationException.
      Dim strSql As String = "UPDATE [KillDamage] SET " & String.Join(", ", aryBuffer.ToArray) _
                              & " WHERE [fldKillDamageID] = @fldKillDamageID"

      Using cmdToExecute As New SqlCommand(strSql, scConnection)
        cmdToExecute.CommandTimeout = 30

        ' The key is typed as BigInt and added before the caller's parameters, which only supply
        ' the SET values.
        cmdToExecute.Parameters.Add("@fldKillDamageID", SqlDbType.BigInt).Value = lngfldKillDamageID
        cmdToExecute.Parameters.AddRange(aspParams)
        ' The affected-row count is not read, so an ID that matches no row completes without any
        ' error.
        cmdToExecute.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' A thread abort is passed on unchanged instead of being wrapped like other failures.
      Throw
    Catch ex As System.Exception
      ' The original exception is kept as the inner exception, so callers can still reach the
      ' SqlException and its details.
      Throw New System.ApplicationException("clsDbKillDamage.Update: " & _
          "Error updating record in table ""KillDamage"": " & _
          ex.Message, ex)
    End Try
  End Sub

  '**
  '** Updates a row in the "KillDamage" table using a transaction object.
  '** 
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal lngfldKillDamageID As Long, _
                           ByVal strfldKillDamageDescription As String, _
                           ByVal blnfldKillDamageActive As Boolean)
    Try
      ' Fixed statement that always writes both non-key columns together. Use the ParamArray
      ' overloads to change a single column.
      Dim strSql As String = "UPDATE [KillDamage] SET [fldKillDamageDescription] = @fldKillDamageDescription" _
                           & ", [fldKillDamageActive] = @fldKillDamageActive" _
                           & " WHERE [fldKillDamageID] = @fldKillDamageID"

      ' The command is enlisted in the caller's transaction, so the change commits or rolls back
      ' with it. The transaction must belong to scConnection.
      Using cmdToExecute As New SqlCommand(strSql, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.Add("@fldKillDamageID", SqlDbType.BigInt).Value = lngfldKillDamageID
        cmdToExecute.Parameters.Add("@fldKillDamageDescription", SqlDbType.VarChar).Value = strfldKillDamageDescription
        ' The Boolean is sent as a Bit, so True and False reach the column as 1 and 0.
        cmdToExecute.Parameters.Add("@fldKillDamageActive", SqlDbType.Bit).Value = blnfldKillDamageActive
        cmdToExecute.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As System.Exception
      Throw New System.ApplicationException("clsDbKillDamage.Update: " & _
          "Error updating record in table ""KillDamage"": " & _
          ex.Message, ex)
    End Try
  End Sub

  '**
  '** Updates a row in the "KillDamage" table from a data row using a transaction object.
  '** 
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal drRow As clsDbKillDamage.clsDrKillDamage)
    Try
      ' Same statement as the overload above, but the three values are taken from a typed row
      ' instead of separate arguments.
      Dim strSql As String = "UPDATE [KillDamage] SET [fldKillDamageDescription] = @fldKillDamageDescription" _
                           & ", [fldKillDamageActive] = @fldKillDamageActive" _
                           & " WHERE [fldKillDamageID] = @fldKillDamageID"

      Using cmdToExecute As New SqlCommand(strSql, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        ' Values are read from the row through the column-name constants. A DBNull in the row is
        ' sent as SQL NULL, and a NULL key matches no row, so nothing is updated.
        cmdToExecute.Parameters.Add("@fldKillDamageID", SqlDbType.BigInt).Value = drRow.Item(clsDbKillDamage.FieldNamefldKillDamageID)
        cmdToExecute.Parameters.Add("@fldKillDamageDescription", SqlDbType.VarChar).Value = drRow.Item(clsDbKillDamage.FieldNamefldKillDamageDescription)
        cmdToExecute.Parameters.Add("@fldKillDamageActive", SqlDbType.Bit).Value = drRow.Item(clsDbKillDamage.FieldNamefldKillDamageActive)
        cmdToExecute.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As System.Exception
      Throw New System.ApplicationException("clsDbKillDamage.Update: " & _
          "Error updating record in table ""KillDamage"": " & _
          ex.Message, ex)
    End Try
  End Sub

  '**
  '** Updates a row in the "KillDamage" table using a transaction object.
  '** 
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldKillDamageID As Long, ByVal ParamArray aspParams() As SqlParameter)
    ' Builds the SET list from the parameter names exactly as the first overload does. The only
    ' difference is that the command runs inside the caller's transaction.
    Try
      ' Create a list of fields for the UPDATE statement.
      Dim aryBuffer As New List(Of String)
      For Each p As SqlParameter In aspParams
        If p.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
        aryBuffer.Add("[" & p.ParameterName.TrimStart("@"c) & "] = " & p.ParameterName)
      Next
      Dim strSql As String = "UPDATE [KillDamage] SET " & String.Join(", ", aryBuffer.ToArray) _
                              & " WHERE [fldKillDamageID] = @fldKillDamageID"

      ' Passing the transaction to the constructor is what lets the command run on a connection
      ' that has an open local transaction.
      Using cmdToExecute As New SqlCommand(strSql, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30

        cmdToExecute.Parameters.Add("@fldKillDamageID", SqlDbType.BigInt).Value = lngfldKillDamageID
        cmdToExecute.Parameters.AddRange(aspParams)
        cmdToExecute.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As System.Exception
      Throw New System.ApplicationException("clsDbKillDamage.Update: " & _
          "Error updating record in table ""KillDamage"": " & _
          ex.Message, ex)
    End Try
  End Sub

#End Region ' Methods: Update

#Region "Methods: GetDataRow(params SqlParameter[])"

  '**
  '** Returns the first System.Data.DataRow of the table.
  '** 
  Friend Shared Function GetDataRow() As clsDbKillDamage.clsDrKillDamage
    Dim drDataRow As clsDbKillDamage.clsDrKillDamage

    drDataRow = Nothing
    Try
      ' There is no WHERE or ORDER BY, so every row is fetched and only the first is kept. SQL
      ' does not guarantee row order without ORDER BY, so which row comes first may vary.
      Dim strSql As String = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"

      ' A fresh connection is made for each call. The nested Using blocks dispose the command,
      ' adapter and table even when Open or Fill throws.
      Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using cmdToExecute As New SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30

          Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            Using tblData As clsDbKillDamage.clsDtKillDamage = New clsDbKillDamage.clsDtKillDamage

              ' Fill maps the result columns onto the typed table's columns by name, so the SELECT
              ' list must keep these column names.
              adpFill.Fill(tblData)

              ' An empty result leaves drDataRow as Nothing, so callers must test for Nothing
              ' rather than expect an exception.
              If tblData.Rows.Count > 0 Then
                ' The cast requires the typed table to hold clsDrKillDamage rows; any other row
                ' type fails here and is wrapped below.
                drDataRow = CType(tblData.Rows(0), clsDbKillDamage.clsDrKillDamage)
              End If

            End Using
          End Using
        End Using
        ' Close runs only on the success path. On an exception, the Using block still disposes the
        ' connection.
        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As System.Exception
      Throw New System.ApplicationException("clsDbKillDamage.GetDataRow: " & _
          "Error retrieving data from table ""KillDamage"": " & _
          ex.Message, ex)
    End Try

    ' The row is returned after its table's Using block has ended.
    Return drDataRow
  End Function

  '**
  '** Returns a System.Data.DataRow given the field values.
  '** 
  Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDbKillDamage.clsDrKillDamage
    Dim drDataRow As clsDbKillDamage.clsDrKillDamage

    drDataRow = Nothing
    Try
      ' Build WHERE section of the SQL statement
      Dim aryFields As New List(Of String)
      Dim strSql As String = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"
      For Each sp As SqlParameter In aspParams
        If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        ' Each parameter becomes an equality test, and the tests are joined with AND.
        ' @fldKillDamageActive and @fldKillDamageDescription give "WHERE [fldKillDamageActive] =
        ' @fldKillDamageActive AND [fldKillDamageDescription] = @fldKillDamageDescription". Trim
        ' removes "@" from both ends of the name.
        aryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next sp
      ' With no parameters no WHERE is added, and the call behaves like the parameterless
      ' GetDataRow. A parameter holding DBNull yields "= NULL", which matches no rows under the
      ' default ANSI_NULLS setting.
      If aryFields.Count > 0 Then strSql += " WHERE " & Join(aryFields.ToArray, " AND ")

      Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using cmdToExecute As New SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30
          ' The caller's parameter objects are attached to this command and supply the values
          ' named in the WHERE text.
          cmdToExecute.Parameters.AddRange(aspParams)

          Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            Using tblData As clsDbKillDamage.clsDtKillDamage = New clsDbKillDamage.clsDtKillDamage

              adpFill.Fill(tblData)

              If tblData.Rows.Count > 0 Then
                ' Only the first matching row is returned, even when several rows match. No ORDER
                ' BY decides which one that is.
                drDataRow = CType(tblData.Rows(0), clsDbKillDamage.clsDrKillDamage)
              End If

            End Using
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As System.Exception
      Throw New System.ApplicationException("clsDbKillDamage.GetDataRow: " & _
          "Error retrieving data from table ""KillDamage"": " & _
          ex.Message, ex)
    End Try

    Return drDataRow
  End Function

  '**
  '** Returns a System.Data.DataRow given the field values (LIKE for strings).
  '** 
  Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDbKillDamage.clsDrKillDamage
    Dim drDataRow As clsDbKillDamage.clsDrKillDamage

    drDataRow = Nothing
    Try
      ' Build WHERE section of the SQL statement
      Dim aryFields As New List(Of String)
      Dim strSql As String = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"
      For Each sp As SqlParameter In aspParams
        If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        ' A string value is compared with LIKE, so % and _ in it act as wildcards: "Bro%" for
        ' @fldKillDamageDescription matches every description starting with "Bro". A string
        ' without wildcards must match the whole column value.
        If TypeOf sp.Value Is String Then
          aryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
        Else
          ' Non-string values, such as a Boolean for fldKillDamageActive or a DBNull, keep the
          ' plain equality test.
          aryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        End If
      Next sp
      ' Conditions are joined with AND, so a row must satisfy every LIKE and equality test to be
      ' returned.
      If aryFields.Count > 0 Then strSql += " WHERE " & Join(aryFields.ToArray, " AND ")

      Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using cmdToExecute As New SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30
          cmdToExecute.Parameters.AddRange(aspParams)

          Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            Using tblData As clsDbKillDamage.clsDtKillDamage = New clsDbKillDamage.clsDtKillDamage

              adpFill.Fill(tblData)

              If tblData.Rows.Count > 0 Then
                drDataRow = CType(tblData.Rows(0), clsDbKillDamage.clsDrKillDamage)
              End If

            End Using
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As System.Exception
      ' Errors carry the "clsDbKillDamage.GetDataRow" prefix, the same as the equality-based
      ' overloads.
      Throw New System.ApplicationException("clsDbKillDamage.GetDataRow: " & _
          "Error retrieving data from table ""KillDamage"": " & _
          ex.Message, ex)
    End Try

    Return drDataRow
  End Function

  '**
  '** Returns a System.Data.DataRow given the primary key.
  '** 
  Friend Shared Function GetDataRow(ByVal lngfldKillDamageID As Long) As clsDbKillDamage.clsDrKillDamage
    Dim drDataRow As clsDbKillDamage.clsDrKillDamage

    drDataRow = Nothing
    Try
      ' Looks up by the key column only; no other columns are used as conditions.
      Dim strSql As String = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage] WHERE [fldKillDamageID] = @fldKillDamageID"

      Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using cmdToExecute As New SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30
          ' AddWithValue infers the SQL type from the Long, which maps to BigInt, the same type
          ' the Update overloads set explicitly.
          cmdToExecute.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)

          Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            Using tblData As clsDbKillDamage.clsDtKillDamage = New clsDbKillDamage.clsDtKillDamage

              adpFill.Fill(tblData)

              ' An ID with no row gives Nothing rather than an exception.
              If tblData.Rows.Count > 0 Then
                drDataRow = CType(tblData.Rows(0), clsDbKillDamage.clsDrKillDamage)
              End If

            End Using
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As System.Exception
      Throw New System.ApplicationException("clsDbKillDamage.GetDataRow: " & _
          "Error retrieving data from table ""KillDamage"": " & _
          ex.Message, ex)
    End Try

    Return drDataRow
  End Function

#End Region ' Methods: GetDataRow(params SqlParameter[])

#Region "Methods: GetDataTable()"

  '**
  '** Returns all rows of the table as a System.Data.DataTable.
  '** 
  Friend Shared Function GetDataTable() As clsDbKillDamage.clsDtKillDamage
    ' Declared without a value. Every path either assigns it inside the Using block or throws, so
    ' the Return never sees an unassigned table.
    Dim tblData As clsDbKillDamage.clsDtKillDamage

    Try
      Dim strSql As String = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"

      Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using cmdToExecute As New SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30

          Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            ' The table is created outside any Using block because ownership passes to the caller.
            ' No matching rows gives an empty table, not Nothing.
            tblData = New clsDbKillDamage.clsDtKillDamage()
            adpFill.Fill(tblData)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As System.Exception
      Throw New System.ApplicationException("clsDbKillDamage.GetDataTable: " & _
          "Error retrieving data from table ""KillDamage"": " & _
          ex.Message, ex)
    End Try

    Return tblData
  End Function

  '**
  '** Returns all rows of the table as a sorted System.Data.DataTable.
  '** 
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbKillDamage.clsDtKillDamage
    Dim tblData As clsDbKillDamage.clsDtKillDamage

    Try
      ' The sort text is checked by CheckedOrderBy before it is joined into the SQL, because ORDER
      ' BY column names cannot be sent as parameters. An invalid clause throws there and comes out
      ' here as a wrapped ApplicationException.
      Dim strSql As String = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage] ORDER BY " & CheckedOrderBy(strOrderBy)

      Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using cmdToExecute As New SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30

          Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            tblData = New clsDbKillDamage.clsDtKillDamage()
            adpFill.Fill(tblData)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As System.Exception
      ' Errors carry the "clsDbKillDamage.GetDataTable" prefix, the same as the unsorted overload.
      Throw New System.ApplicationException("clsDbKillDamage.GetDataTable: " & _
          "Error retrieving data from table ""KillDamage"": " & _
          ex.Message, ex)
    End Try

    Return tblData
  End Function


  '**
  '** Returns a System.Data.DataTable given the field values.
  '** 
  Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDbKillDamage.clsDtKillDamage
    Dim tblData As clsDbKillDamage.clsDtKillDamage

    Try
      ' Build WHERE section of the SQL statement
      Dim aryFields As New List(Of String)
      Dim strSql As String = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"
      For Each sp As SqlParameter In aspParams
        If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        ' Each parameter becomes an equality test joined with AND, as in GetDataRow. Here every
        ' matching row is returned, not just the first.
        aryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next sp
      ' With no parameters no WHERE is added, so the whole table is returned, as with the
      ' parameterless GetDataTable.
      If aryFields.Count > 0 Then strSql += " WHERE " & Join(aryFields.ToArray, " AND ")

      Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using cmdToExecute As New SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30
          cmdToExecute.Parameters.AddRange(aspParams)

          Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            ' Filled rows stay in the returned table, which the caller then owns.
            tblData = New clsDbKillDamage.clsDtKillDamage()
            adpFill.Fill(tblData)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As System.Exception
      Throw New System.ApplicationException("clsDbKillDamage.GetDataTable: " & _
          "Error retrieving data from table ""KillDamage"": " & _
          ex.Message, ex)
    End Try

    Return tblData
  End Function

  '**
  '** Returns a sorted System.Data.DataTable given the field values.
  '** 
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDbKillDamage.clsDtKillDamage
    Dim tblData As clsDbKillDamage.clsDtKillDamage

    Try
      ' Build WHERE section of the SQL statement
      Dim aryFields As New List(Of String)
      Dim strSql As String = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"
      For Each sp As SqlParameter In aspParams
        If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        aryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next sp
      If aryFields.Count > 0 Then strSql += " WHERE " & Join(aryFields.ToArray, " AND ")
      ' ORDER BY is appended after the WHERE, because SQL requires that order.
      ' "fldKillDamageDescription DESC" with @fldKillDamageActive yields "... WHERE
      ' [fldKillDamageActive] = @fldKillDamageActive ORDER BY " followed by the checked sort text.
      strSql += " ORDER BY " & CheckedOrderBy(strOrderBy)

      Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using cmdToExecute As New SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30
          ' Parameters are added only after the full text, including ORDER BY, is built. The sort
          ' part itself carries no parameters.
          cmdToExecute.Parameters.AddRange(aspParams)

          Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            tblData = New clsDbKillDamage.clsDtKillDamage()
            adpFill.Fill(tblData)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As System.Exception
      Throw New System.ApplicationException("clsDbKillDamage.GetDataTable: " & _
          "Error retrieving data from table ""KillDamage"": " & _
          ex.Message, ex)
    End Try

    Return tblData
  End Function

  '**
  '** Returns a System.Data.DataTable given the field values (LIKE for strings).
  '** 
  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDbKillDamage.clsDtKillDamage
    Dim tblData As clsDbKillDamage.clsDtKillDamage

    Try
      ' Build WHERE section of the SQL statement
      Dim aryFields As New List(Of String)
      Dim strSql As String = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"
      For Each sp As SqlParameter In aspParams
        If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        ' String values use LIKE with wildcards and other values use =, as in GetDataRowLike.
        ' Every matching row is kept.
        If TypeOf sp.Value Is String Then
          aryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
        Else
          aryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        End If
      Next sp
      ' The LIKE and equality tests are joined with AND, so each condition narrows the result.
      If aryFields.Count > 0 Then strSql += " WHERE " & Join(aryFields.ToArray, " AND ")

      Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using cmdToExecute As New SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30
          cmdToExecute.Parameters.AddRange(aspParams)

          Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            tblData = New clsDbKillDamage.clsDtKillDamage()
            adpFill.Fill(tblData)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As System.Exception
      Throw New System.ApplicationException("clsDbKillDamage.GetDataTable: " & _
          "Error retrieving data from table ""KillDamage"": " & _
          ex.Message, ex)
    End Try

    Return tblData
  End Function

  '**
  '** Returns a sorted System.Data.DataTable given the field values (LIKE for strings).
  '** 
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDbKillDamage.clsDtKillDamage
    Dim tblData As clsDbKillDamage.clsDtKillDamage

    Try
      ' Build WHERE section of the SQL statement
      Dim aryFields As New List(Of String)
      Dim strSql As String = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage]"
      For Each sp As SqlParameter In aspParams
        If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        If TypeOf sp.Value Is String Then
          aryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
        Else
          aryFields.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        End If
      Next sp
      If aryFields.Count > 0 Then strSql += " WHERE " & Join(aryFields.ToArray, " AND ")
      ' The sort clause follows the mixed LIKE and equality WHERE. An invalid sort text throws
      ' before any connection is opened.
      strSql += " ORDER BY " & CheckedOrderBy(strOrderBy)

      Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using cmdToExecute As New SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30
          ' Parameter values are bound only for the WHERE conditions; the ORDER BY text has
          ' already been checked and joined in.
          cmdToExecute.Parameters.AddRange(aspParams)

          Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            tblData = New clsDbKillDamage.clsDtKillDamage()
            adpFill.Fill(tblData)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As System.Exception
      Throw New System.ApplicationException("clsDbKillDamage.GetDataTable: " & _
          "Error retrieving data from table ""KillDamage"": " & _
          ex.Message, ex)
    End Try

    Return tblData
  End Function

  '**
  '** Returns System.Data.DataTable given the primary key.
  '** 
  Friend Shared Function GetDataTable(ByVal lngfldKillDamageID As Long) As clsDbKillDamage.clsDtKillDamage
    Dim tblData As clsDbKillDamage.clsDtKillDamage

    Try
      ' The key condition selects every row whose ID matches, and the result is returned as a
      ' table rather than as one row.
      Dim strSql As String = "SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive] FROM [KillDamage] WHERE [fldKillDamageID] = @fldKillDamageID"

      Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using cmdToExecute As New SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30
          ' The Long maps to BigInt through AddWithValue, matching the key type used elsewhere in
          ' this class.
          cmdToExecute.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)

          Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            tblData = New clsDbKillDamage.clsDtKillDamage()
            ' An ID with no row gives an empty table instead of Nothing, unlike GetDataRow with a
            ' key.
            adpFill.Fill(tblData)
          End Using
        End Using
        scConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As System.Exception
      Throw New System.ApplicationException("clsDbKillDamage.GetDataTable: " & _
          "Error retrieving data from table ""KillDamage"": " & _
          ex.Message, ex)
    End Try

    Return tblData
  End Function

  '**
  '** Allows only column names, brackets, ASC/DESC and commas in an ORDER BY clause.
  '** 
  Private Shared Function CheckedOrderBy(ByVal strOrderBy As String) As String
    ' The pattern accepts only a comma-separated list of column names, each optionally followed
    ' by ASC or DESC. "[fldKillDamageDescription] DESC, fldKillDamageID" passes, while any quote,
    ' semicolon, parenthesis, hyphen or further word fails. Nothing is rejected too, and an empty
    ' clause leaves the rows unsorted.
    If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
      ' Nothing is rejected here before the pattern is tried. The message includes the rejected
      ' text, and the calling method's catch wraps it again with its own prefix.
      Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
    End If
    ' Only text that passed the check reaches OrderByTerm, and its result is what callers append
    ' after "ORDER BY ".
    Return OrderByTerm(strOrderBy)
  End Function

#End Region ' Methods: GetDataTable()

End Class
