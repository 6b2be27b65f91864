Option Explicit On
Option Strict On

Imports System
Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbDeliveryEventItems

  '**
  '** FillLike
  '**
  ''' <summary>
  ''' Fills the <see cref="System.Data.DataTable"/> with the records from the database table DeliveryEventItems,
  ''' using the specified filters to determine matching records in the where clause.
  ''' 
  ''' Use like comparisons for strings (% wildcard) and equality comparisons for non-strings.
  ''' 
  ''' </summary>
  ''' <param name="dsDataSet">The DataSet containing the DataTable to fill.</param>
  ''' <param name="scConnection">The SqlConnection.</param>
  ''' <param name="stTransaction">The SqlTransaction.</param>
  ''' <param name="aspParams">Array of SqlParameters to insert into the query.</param>
  ''' <remarks>
  ''' </remarks>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

    ' Rows are added to the DataSet table named DeliveryEventItems, which is created if absent.
    ' CommandTimeout is 15 seconds; a slower query fails with a SqlException that the handler
    ' below wraps.
    Try

      ' Create array list to contain where clauses
      Dim alWhere As New List(Of String)

      ' Create SELECT command text
      Dim strSelectCmd As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

      ' Add where clauses to the SELECT command and parameters to the SqlCommand
      Dim spParam As SqlParameter
      ' Each parameter becomes one AND-ed condition on the column named by the parameter without
      ' its '@', so names must match DeliveryEventItems columns. For example,
      ' ParamDeliveryEventID(7) yields "[DeliveryEventID] = @DeliveryEventID". The same
      ' SqlParameter objects are then attached to the command, and a SqlParameter belongs to one
      ' collection at a time, so build fresh ones for each call.
      For Each spParam In aspParams

        ' Thrown inside the Try, so the caller receives it wrapped once more by the general
        ' handler below, with this as InnerException.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Check for a string
        If TypeOf spParam.Value Is String Then
          ' Any string value gets LIKE, including one built by ParamItemIdentifier. It then acts
          ' as a pattern with no added wildcards. Trim strips '@' from both ends of the name.
          alWhere.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & spParam.ParameterName)

          ' Every other data type
        Else
          ' DBNull.Value lands here too. A SQL comparison with NULL is never true, so such a
          ' filter matches no row.
          alWhere.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spParam.ParameterName)
        End If

      Next

      ' With no parameters no WHERE is added and every row of the table is loaded.
      If alWhere.Count > 0 Then
        strSelectCmd &= " WHERE " & Join(alWhere.ToArray(), " AND ")
      End If

      ' Create SqlCommand to select records
      Using cmSelect As New SqlCommand(strSelectCmd, scConnection, stTransaction)

        ' Set command timeout
        cmSelect.CommandTimeout = 15

        ' Add parameters to the the SELECT SqlCommand
        cmSelect.Parameters.AddRange(aspParams)

        ' Execute query.
        Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)

          ' Fill dataset.
          daAdapter.Fill(dsDataSet, "DeliveryEventItems")

        End Using

      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' Rethrown bare so a thread abort reaches the caller unwrapped instead of as
      ' ApplicationException.
      Throw

    Catch ex As Exception
      ' The original exception is kept as InnerException. This prefix reads "Fill" for all three
      ' fill methods.
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)

    End Try

  End Sub

  '**
  '** FillLikeSort
  '**
  ''' <summary>
  ''' Fills the <see cref="System.Data.DataTable"/> with the records from the database table DeliveryEventItems,
  ''' using the specified filters to determine matching records in the where clause and the sort order.
  ''' 
  ''' Use like comparisons for strings (% wildcard) and equality comparisons for non-strings.
  ''' 
  ''' </summary>
  ''' <param name="dsDataSet">The DataSet containing the DataTable to fill.</param>
  ''' <param name="strOrderBy">The column name(s) and sort order(s) for the select query. Ex: "[UserID] ASC, [Password] DESC"</param>
  ''' <param name="scConnection">The SqlConnection.</param>
  ''' <param name="stTransaction">The SqlTransaction.</param>
  ''' <param name="aspParams">Array of SqlParameters to insert into the query.</param>
  ''' <remarks>
  ''' </remarks>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

    ' Same as FillLike apart from the ORDER BY.
    Try

      ' Create array list to contain where clauses
      Dim alWhere As New List(Of String)

      ' Create SELECT command text
      Dim strSelectCmd As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

      ' Add where clauses to the SELECT command and parameters to the SqlCommand
      Dim spParam As SqlParameter
      ' Filters build as in FillLike. For example, LikeParamItemIdentifier("A1") gives
      ' "[ItemIdentifier] LIKE @ItemIdentifier" with value "%A1%".
      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Check for a string
        If TypeOf spParam.Value Is String Then
          alWhere.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & spParam.ParameterName)

          ' Every other data type
        Else
          alWhere.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spParam.ParameterName)
        End If

      Next

      If alWhere.Count > 0 Then
        strSelectCmd &= " WHERE " & Join(alWhere.ToArray(), " AND ")
      End If

      ' It goes into the SQL text as written, not as a parameter.
      strSelectCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

      ' Create SqlCommand to select records
      Using cmSelect As New SqlCommand(strSelectCmd, scConnection, stTransaction)

        ' Set command timeout
        cmSelect.CommandTimeout = 15

        ' Add parameters to the the SELECT SqlCommand
        cmSelect.Parameters.AddRange(aspParams)

        ' Execute query.
        Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)

          ' Fill dataset.
          daAdapter.Fill(dsDataSet, "DeliveryEventItems")

        End Using

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)

    End Try

  End Sub


  '**
  '** Fill
  '**
  ''' <summary>
  ''' Fills the <see cref="System.Data.DataTable"/> with the records from the database table DeliveryEventItems,
  ''' using the primary key as the where clause.
  ''' </summary>
  ''' <param name="dsDataSet">The DataSet containing the DataTable to fill.</param>
  ''' <param name="scConnection">The SqlConnection.</param>
  ''' <param name="stTransaction">The SqlTransaction.</param>
  ''' <param name="intDeliveryEventItemID">The ID of the Delivery Event Item.</param>
  ''' <remarks>
  ''' </remarks>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeliveryEventItemID As Integer)

    ' An ID with no match leaves the table without new rows and raises nothing.
    Try

      ' Create SELECT command text
      Dim strSelectCmd As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

      ' Create SqlCommand to select records
      Using cmSelect As New SqlCommand(strSelectCmd, scConnection, stTransaction)

        ' Set command timeout
        cmSelect.CommandTimeout = 15

        ' Add parameters to the the SELECT SqlCommand
        cmSelect.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)

        ' Execute query.
        Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)

          ' Fill dataset.
          daAdapter.Fill(dsDataSet, "DeliveryEventItems")

        End Using

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)

    End Try

  End Sub


  '**
  '** Delete
  '**
  ''' <summary>
  ''' Deletes the record from the database, using the primary key.
  ''' </summary>
  ''' <param name="intDeliveryEventItemID">The ID of the Delivery Event Item.</param>
  ''' <remarks>
  ''' </remarks>
  Friend Shared Sub Delete(ByVal intDeliveryEventItemID As Integer)

    ' Opens and closes its own connection, so the delete commits on its own and cannot join a
    ' caller's transaction. Use the overloads taking a connection and transaction for that.
    Try

      ' Create delete command
      Dim strDeleteCmd As String = "DELETE FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

      ' Open connection.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

        ' The connection must be open before ExecuteNonQuery. The Using block closes it even if
        ' the delete throws. A missing ID deletes zero rows and raises nothing.
        scConnection.Open()

        ' Create the SqlCommand to delete record
        Using cmDelete As New SqlCommand(strDeleteCmd, scConnection)

          ' Set command timeout
          cmDelete.CommandTimeout = 15

          ' Add parameters to the the DELETE SqlCommand
          cmDelete.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)

          ' Execute delete query.
          cmDelete.ExecuteNonQuery()

        End Using

        ' Close connection.
        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Delete: Error deleting data from table ""DeliveryEventItems"": " & ex.Message, ex)

    End Try

  End Sub

  '**
  '** Delete
  '**
  ''' <summary>
  ''' Deletes one or more records from the database, using the specified filters to determine matching
  ''' records in the where clause.  All comparisons are equality comparisons.
  ''' 
  ''' </summary>
  ''' <param name="aspParams">Array of SqlParameters to insert into the query.</param>
  ''' <remarks>
  ''' </remarks>
  Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())

    Try

      ' Create array list to contain where clauses
      Dim alWhere As New List(Of String)

      ' Create DELETE command text.
      Dim strDeleteCmd As String = "DELETE FROM [DeliveryEventItems]"

      ' Own connection, no transaction: whatever matches is removed at once.
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

        scConnection.Open()

        ' Add where clauses to the DELETE command and parameters to the SqlCommand
        Dim spParam As SqlParameter
        ' Every filter here uses "=", strings included. A "%" inside a value is matched literally,
        ' not as a wildcard.
        For Each spParam In aspParams

          If Not spParam.ParameterName.StartsWith("@") Then
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          End If

          alWhere.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spParam.ParameterName)

        Next

        ' With no parameters no WHERE is added, so the statement deletes every row in
        ' DeliveryEventItems.
        If alWhere.Count > 0 Then
          strDeleteCmd &= " WHERE " & Join(alWhere.ToArray(), " AND ")
        End If

        ' Create SqlCommand to delete records
        Using cmDelete As New SqlCommand(strDeleteCmd, scConnection)

          ' Set command timeout
          cmDelete.CommandTimeout = 15

          ' Add parameters to the the DELETE SqlCommand
          cmDelete.Parameters.AddRange(aspParams)

          ' Execute delete query.
          cmDelete.ExecuteNonQuery()

        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Delete: Error deleting data from table ""DeliveryEventItems"": " & ex.Message, ex)

    End Try

  End Sub

  '**
  '** Delete
  '**
  ''' <summary>
  ''' Deletes the record from the database, using the primary key.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection.</param>
  ''' <param name="intDeliveryEventItemID">The ID of the Delivery Event Item.</param>
  ''' <remarks>
  ''' </remarks>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intDeliveryEventItemID As Integer)

    ' scConnection must already be open. No transaction is set here, and SqlClient refuses to run
    ' a command without one while its connection has a pending local transaction.
    Try

      ' Create delete command
      Dim strDeleteCmd As String = "DELETE FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

      ' Create the SqlCommand to delete record
      Using cmDelete As New SqlCommand(strDeleteCmd, scConnection)

        ' Set command timeout
        cmDelete.CommandTimeout = 15

        ' Add parameters to the the DELETE SqlCommand
        cmDelete.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)

        ' Execute query.
        cmDelete.ExecuteNonQuery()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Delete: Error deleting data from table ""DeliveryEventItems"": " & ex.Message, ex)

    End Try

  End Sub

  '**
  '** Delete
  '**
  ''' <summary>
  ''' Deletes one or more records from the database, using the specified filters to determine matching
  ''' records in the where clause.  All comparisons are equality comparisons.
  ''' 
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection.</param>
  ''' <param name="aspParams">Array of SqlParameters to insert into the query.</param>
  ''' <remarks>
  ''' </remarks>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())

    Try

      ' Create array list to contain where clauses
      Dim alWhere As New List(Of String)

      ' Create DELETE command text.
      Dim strDeleteCmd As String = "DELETE FROM [DeliveryEventItems]"

      ' Add where clauses to the DELETE command and parameters to the SqlCommand
      Dim spParam As SqlParameter
      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        alWhere.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spParam.ParameterName)

      Next

      ' With no parameters no WHERE is added, so the statement deletes every row in
      ' DeliveryEventItems.
      If alWhere.Count > 0 Then
        strDeleteCmd &= " WHERE " & Join(alWhere.ToArray(), " AND ")
      End If

      ' Create SqlCommand to delete records
      Using cmDelete As New SqlCommand(strDeleteCmd, scConnection)

        ' Set command timeout
        cmDelete.CommandTimeout = 15

        ' Add parameters to the the DELETE SqlCommand
        cmDelete.Parameters.AddRange(aspParams)

        ' Execute delete query.
        cmDelete.ExecuteNonQuery()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Delete: Error deleting data from table ""DeliveryEventItems"": " & ex.Message, ex)

    End Try

  End Sub

  '**
  '** Delete
  '**
  ''' <summary>
  ''' Deletes the record from the database, using the primary key.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection.</param>
  ''' <param name="stTransaction">The SqlTransaction.</param>
  ''' <param name="intDeliveryEventItemID">The ID of the Delivery Event Item.</param>
  ''' <remarks>
  ''' </remarks>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeliveryEventItemID As Integer)

    ' stTransaction must belong to scConnection. The delete lasts only if the caller commits, and
    ' a rollback undoes it.
    Try

      ' Create delete command
      Dim strDeleteCmd As String = "DELETE FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

      ' Create the SqlCommand to delete record
      Using cmDelete As New SqlCommand(strDeleteCmd, scConnection, stTransaction)

        ' Set command timeout
        cmDelete.CommandTimeout = 15

        ' Add parameters to the the DELETE SqlCommand
        cmDelete.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)

        ' Execute query.
        cmDelete.ExecuteNonQuery()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Delete: Error deleting data from table ""DeliveryEventItems"": " & ex.Message, ex)

    End Try

  End Sub

  '**
  '** Delete
  '**
  ''' <summary>
  ''' Deletes one or more records from the database, using the specified filters to determine matching
  ''' records in the where clause.  All comparisons are equality comparisons.
  ''' 
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection.</param>
  ''' <param name="stTransaction">The SqlTransaction.</param>
  ''' <param name="aspParams">Array of SqlParameters to insert into the query.</param>
  ''' <remarks>
  ''' </remarks>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

    Try

      ' Create array list to contain where clauses
      Dim alWhere As New List(Of String)

      ' Create DELETE command text.
      Dim strDeleteCmd As String = "DELETE FROM [DeliveryEventItems]"

      ' Add where clauses to the DELETE command and parameters to the SqlCommand
      Dim spParam As SqlParameter
      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        alWhere.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spParam.ParameterName)

      Next

      ' With no parameters no WHERE is added, so the statement deletes every row in
      ' DeliveryEventItems, within the caller's transaction.
      If alWhere.Count > 0 Then
        strDeleteCmd &= " WHERE " & Join(alWhere.ToArray(), " AND ")
      End If

      ' Create SqlCommand to delete records
      Using cmDelete As New SqlCommand(strDeleteCmd, scConnection, stTransaction)

        ' Set command timeout
        cmDelete.CommandTimeout = 15

        ' Add parameters to the the DELETE SqlCommand
        cmDelete.Parameters.AddRange(aspParams)

        ' Execute delete query.
        cmDelete.ExecuteNonQuery()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Delete: Error deleting data from table ""DeliveryEventItems"": " & ex.Message, ex)

    End Try

  End Sub

  '**
  '** LookupDataRowFromTable
  '**
  ''' <summary>
  ''' Performs a lookup on a DataTable, returning the first matched DataRow.
  ''' </summary>
  ''' <param name="dtTable">DataTable to search.</param>
  ''' <param name="aspParams">Array of SqlParameters to insert into the query. These serve as criteria for matching records from the source table.</param>
  ''' <returns>The first matched DataRow or Nothing.</returns>
  ''' <remarks>
  ''' </remarks>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDbDeliveryEventItems.clsRalbetoDrDeliveryEventItems

    ' Create array list to contain where clauses
    Dim alCriteria As New List(Of String)

    ' Builds a DataTable.Select filter expression, not SQL: values are written into the text
    ' rather than bound as parameters.
    Try

      ' Create filter expression
      Dim spParam As SqlParameter
      ' The column name is the parameter name minus its first character only.
      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Check for a string
        If TypeOf spParam.Value Is String Then
          ' Quotes are doubled so the value stays one literal. For example, a'b becomes 'a''b'.
          alCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")

          ' Check for a boolean
        ElseIf TypeOf spParam.Value Is Boolean Then
          ' CStr yields "True" or "False", which filter expressions read as Boolean literals.
          alCriteria.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))

          ' Check for a date
        ElseIf TypeOf spParam.Value Is Date Then
          ' Use a UNIVERSAL date format (e.g. YYYY/MM/DD)
          alCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

          ' Every other data type
        ElseIf IsNumeric(spParam.Value) Then
          ' Strings are caught above, so IsNumeric sees only non-string values here. Invariant
          ' culture keeps "." as the decimal separator, so 2.5 is written "2.5" whatever the
          ' thread culture.
          alCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

        ElseIf TypeOf spParam.Value Is Guid Then
          ' The Guid is compared through its quoted string form.
          alCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")

        Else
          ' DBNull and any unlisted type end here, so these lookups cannot filter on null.
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If

      Next

      ' Perform search
      Dim drFirstRow() As clsRalbetoDbDeliveryEventItems.clsRalbetoDrDeliveryEventItems = DirectCast(dtTable.Select(String.Join(" AND ", alCriteria.ToArray())), clsRalbetoDbDeliveryEventItems.clsRalbetoDrDeliveryEventItems())

      ' With no parameters the filter text is empty, Select returns every row, and the table's
      ' first row is returned.
      If drFirstRow Is Nothing OrElse drFirstRow.Length = 0 Then
        Return Nothing
      End If

      ' Return the first matched DataRow
      Return drFirstRow(0)

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.LookupDataRowFromTable: Error filtering data in table ""DeliveryEventItems"": " & ex.Message, ex)

    End Try

  End Function

  '**
  '** LookupDataTableFromTable
  '**
  ''' <summary>
  ''' Performs a lookup on a DataTable, returning a subset of the data as a DataTable.
  ''' </summary>
  ''' <param name="dtTable">DataTable to search.</param>
  ''' <param name="aspParams">Array of SqlParameters to insert into the query. These serve as criteria for matching records from the source table.</param>
  ''' <returns>A subset of the source DataTable cast as a clsRalbetoDtDeliveryEventItems.</returns>
  ''' <remarks>
  ''' </remarks>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems

    ' Create array list to contain where clauses
    Dim alCriteria As New List(Of String)

    ' Results are copies in a new table, so editing them leaves dtTable unchanged. With no
    ' parameters every row is copied.
    Try

      ' Create a new DataTable for the results
      Dim dtResults As New clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems()

      ' Create filter expression
      Dim spParam As SqlParameter
      ' Criteria are built exactly as in LookupDataRowFromTable.
      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Check for a string
        If TypeOf spParam.Value Is String Then
          alCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")

          ' Check for a boolean
        ElseIf TypeOf spParam.Value Is Boolean Then
          alCriteria.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))

          ' Check for a date
        ElseIf TypeOf spParam.Value Is Date Then
          ' Use a UNIVERSAL date format (e.g. YYYY/MM/DD)
          alCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

          ' Every other data type
        ElseIf IsNumeric(spParam.Value) Then
          alCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

        ElseIf TypeOf spParam.Value Is Guid Then
          alCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")

        Else
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If

      Next

      ' Perform search
      Dim drResults() As clsRalbetoDbDeliveryEventItems.clsRalbetoDrDeliveryEventItems = DirectCast(dtTable.[Select](String.Join(" AND ", alCriteria.ToArray())), clsRalbetoDbDeliveryEventItems.clsRalbetoDrDeliveryEventItems())

      ' Load results into the new DataTable
      If drResults IsNot Nothing Then

        Dim drResult As clsRalbetoDbDeliveryEventItems.clsRalbetoDrDeliveryEventItems
        For Each drResult In drResults
          ' ImportRow keeps each row's values and RowState.
          dtResults.ImportRow(drResult)
        Next

      End If

      ' Return the results as a DataTable
      Return dtResults

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.LookupDataTableFromTable: Error filtering data in table ""DeliveryEventItems"": " & ex.Message, ex)

    End Try

  End Function

  '**
  '** Parameters
  '**

  Friend Shared Function ParamDeliveryEventItemID(ByVal intDeliveryEventItemID As Integer) As SqlParameter

    ' SqlDbType is set explicitly, so the type is not inferred from the value.
    Return New SqlParameter() With {.ParameterName = "@DeliveryEventItemID", .SqlDbType = SqlDbType.Int, .Value = intDeliveryEventItemID}

  End Function

  Friend Shared Function ParamDeliveryEventID(ByVal intDeliveryEventID As Integer) As SqlParameter

    Return New SqlParameter() With {.ParameterName = "@DeliveryEventID", .SqlDbType = SqlDbType.Int, .Value = intDeliveryEventID}

  End Function

  Friend Shared Function ParamItemIdentifier(ByVal strItemIdentifier As String) As SqlParameter

    ' VarChar sends the value as non-Unicode text. With FillLike it still compares by LIKE,
    ' without added wildcards.
    Return New SqlParameter() With {.ParameterName = "@ItemIdentifier", .SqlDbType = SqlDbType.VarChar, .Value = strItemIdentifier}

  End Function

  Friend Shared Function LikeParamItemIdentifier(ByVal strItemIdentifier As String) As SqlParameter

    ' Wraps the value in % for a contains-match and brackets any literal % so LIKE does not treat
    ' it as a wildcard. For example, "10%" becomes "%10[%]%". strItemIdentifier must not be
    ' Nothing, or Replace throws.
    Return New SqlParameter() With {.ParameterName = "@ItemIdentifier", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strItemIdentifier) & "%"}

  End Function

  Partial Friend Class clsRalbetoDtDeliveryEventItems
    Inherits TypedTableBase(Of clsRalbetoDrDeliveryEventItems)

    Private m_dcDeliveryEventItemID As DataColumn
    Private m_dcDeliveryEventID As DataColumn
    Private m_dcItemIdentifier As DataColumn

    Public Sub New()
      MyBase.New()
      Me.TableName = "DeliveryEventItems"
      ' BeginInit and EndInit bracket the column setup in InitClass. The TableName is set before
      ' it.
      Me.BeginInit()
      Me.InitClass()
      Me.EndInit()
    End Sub

    ''' <summary>
    ''' The source table must belong to a DataSet, because its settings are compared with the
    ''' DataSet's.
    ''' </summary>
    Friend Sub New(ByVal table As DataTable)
      Me.TableName = table.TableName

      ' Copied only when it differs from the DataSet's, so a table that follows the DataSet
      ' defaults keeps following them.
      If table.CaseSensitive <> table.DataSet.CaseSensitive Then
        Me.CaseSensitive = table.CaseSensitive
      End If

      If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
        Me.Locale = table.Locale
      End If

      If table.Namespace <> table.DataSet.Namespace Then
        Me.Namespace = table.Namespace
      End If

      Me.Prefix = table.Prefix
      Me.MinimumCapacity = table.MinimumCapacity
    End Sub

    ''' <summary>
    ''' The base constructor restores columns from serialized data. InitVars then re-binds the
    ''' column fields to them.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      Me.InitVars()
    End Sub

    Public ReadOnly Property DeliveryEventItemIDColumn() As DataColumn
      Get
        Return Me.m_dcDeliveryEventItemID
      End Get
    End Property

    Public ReadOnly Property DeliveryEventIDColumn() As DataColumn
      Get
        Return Me.m_dcDeliveryEventID
      End Get
    End Property

    Public ReadOnly Property ItemIdentifierColumn() As DataColumn
      Get
        Return Me.m_dcItemIdentifier
      End Get
    End Property

    Public ReadOnly Property Count() As Integer
      Get
        Return Me.Rows.Count
      End Get
    End Property

    ''' <summary>
    ''' The index is zero-based and read from Rows, so an out-of-range index throws as Rows(index)
    ''' does.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrDeliveryEventItems
      Get
        Return DirectCast(Me.Rows(index), clsRalbetoDrDeliveryEventItems)
      End Get
    End Property

    Public Event DeliveryEventItemsRowChanging As DeliveryEventItemsRowChangeEventHandler
    Public Event DeliveryEventItemsRowChanged As DeliveryEventItemsRowChangeEventHandler

  End Class

End Class
