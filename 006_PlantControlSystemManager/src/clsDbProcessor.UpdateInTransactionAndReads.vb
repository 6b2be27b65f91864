' Reads and updates rows of the Processor table through shared methods. Update changes only the
' columns the caller names, using the caller's open connection and transaction. The read methods
' each open their own connection from Connection.PcsConnectionString and return the first matching
' row, a typed table or a typed data set. Filtered reads turn each SqlParameter name into a column
' condition, so "@fldProcessorCode" becomes "[fldProcessorCode] = @fldProcessorCode", and the
' conditions are joined with AND. The Like variants compare string values with LIKE instead of =.
' Every method wraps a failure in an ApplicationException that keeps the original as
' InnerException, except ThreadAbortException, which passes through unchanged.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbProcessor
  '''<summary>
  '''Update non-key data in table "Processor".
  '''</summary>
  '''<exception cref="System.Exception">Thrown when database error is encountered.</exception>
  Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldProcessorID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    ' Collects one "[column] = @name" term per parameter, and the SET list comes only from these
    ' terms. fldProcessorID is used only as the WHERE key, taken from lngfldProcessorID. With no
    ' parameters the statement reads "SET  WHERE", the server rejects it, and the failure arrives
    ' as the wrapped ApplicationException.
    Dim asSets As New List(Of String)()
    Try  ' Build strSQL string.
      For Each sp As SqlClient.SqlParameter In aspParams
        ' The column name is derived from the parameter name, so a name without "@" could not
        ' yield a matching placeholder. The ApplicationException thrown here is itself caught
        ' below and wrapped again with the method prefix.
        If (Not sp.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' TrimStart removes only leading "@" characters, so "@fldProcessorTel" gives
        ' "[fldProcessorTel] = @fldProcessorTel". The text after "@" must be a real column of
        ' Processor, or the server fails the statement.
        asSets.Add("[" & sp.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & sp.ParameterName)
      Next
      ' With "@fldProcessorName" and "@fldProcessorTel" this produces "UPDATE [Processor] SET
      ' [fldProcessorName] = @fldProcessorName, [fldProcessorTel] = @fldProcessorTel WHERE
      ' [fldProcessorID] = @fldProcessorID".
      Dim strSQL As String = "UPDATE [Processor] SET " & String.Join(", ", asSets.ToArray()) & " WHERE [fldProcessorID] = @fldProcessorID"

      ' The connection must already be open, and the caller decides whether to commit or roll
      ' back, so several updates can share one unit of work. ADO.NET requires the command to carry
      ' the connection's pending transaction, so stTransaction must be the transaction open on
      ' scConnection.
      Using scmdUpdate As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        ' Measured in seconds. A statement that runs longer raises a timeout, which is wrapped
        ' below like any other error.
        scmdUpdate.CommandTimeout = 30

        ' Set values of parameters.
        scmdUpdate.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
        ' The caller's SqlParameter objects themselves are attached. ADO.NET rejects a parameter
        ' already held by another command's collection, so each call needs fresh parameter
        ' objects. The affected-row count is not checked, so an ID that matches no row changes
        ' nothing and raises no error.
        scmdUpdate.Parameters.AddRange(aspParams)

        ' Perform the update.
        scmdUpdate.ExecuteNonQuery()
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw  ' Do not wrap Thread Abort exceptions.

    Catch ex As Exception
      ' Any failure, including the missing "@" check above, becomes an ApplicationException whose
      ' message starts with the method name. Callers therefore catch one exception type and can
      ' still reach the original through InnerException.
      Throw New ApplicationException("clsDbProcessor.Update: Error updating record in table ""Processor"": " & ex.Message, ex)
    End Try
  End Sub

  '''<summary>
  '''Retrieve record from database.
  '''</summary>
  '''<returns>clsDrProcessor for retrieved row, or Nothing if row was not found.</returns>
  '''<exception cref="System.Exception">Thrown if SQL error encountered.</exception>
  '''
  Friend Shared Function GetDataRow() As clsDbProcessor.clsDrProcessor
    ' Stays Nothing when the table has no rows. That is how callers tell "no row" apart from an
    ' error, which throws instead.
    Dim drData As clsDbProcessor.clsDrProcessor = Nothing
    Try
      ' There is no WHERE and no ORDER BY, so the row taken is whichever the server returns first.
      ' With several rows, which one comes back is not fixed.
      Dim strSQL As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor]"
      ' Each read opens and disposes its own connection, independent of any connection or
      ' transaction passed to Update.
      Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scnConnection.Open()
        Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
          scmdCommand.CommandTimeout = 30
          Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
            ' The DirectCast below relies on this typed table creating its rows as clsDrProcessor.
            Using dtData As New clsDbProcessor.clsDtProcessor
              sdaAdapter.Fill(dtData)
              If (dtData.Rows.Count > 0) Then
                drData = DirectCast(dtData.Rows(0), clsDbProcessor.clsDrProcessor)  ' Set DataRow to row from DataTable.
              End If
            End Using
          End Using
        End Using
        ' This line is skipped when an exception is thrown, but End Using still closes the
        ' connection.
        scnConnection.Close()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw  ' Do not wrap Thread Abort exceptions.
    Catch ex As Exception
      Throw New ApplicationException("clsDbProcessor.GetDataRow: Error retrieving data from table ""Processor"": " & ex.Message, ex)
    End Try
    Return drData
  End Function

  ''' <summary>
  ''' Returns the first row equal to every parameter. With no parameters no WHERE is added, and it
  ''' behaves like the parameterless overload.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbProcessor.clsDrProcessor
    Dim drData As clsDbProcessor.clsDrProcessor = Nothing
    Try
      Dim strSQL As String
      Dim asFilters As New List(Of String)()
      strSQL = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor]"
      For Each sp As SqlClient.SqlParameter In aspParams
        If (Not sp.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' Trim strips "@" from both ends, unlike Update's TrimStart. For example,
        ' "@fldProcessorCity" gives "[fldProcessorCity] = @fldProcessorCity".
        asFilters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
      Next
      If (asFilters.Count > 0) Then
        ' "@fldProcessorCode" and "@fldProcessorCity" give " WHERE [fldProcessorCode] =
        ' @fldProcessorCode AND [fldProcessorCity] = @fldProcessorCity", so a row must satisfy all
        ' conditions.
        strSQL &= " WHERE " & Join(asFilters.ToArray(), " AND ")
      End If

      Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scnConnection.Open()
        Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
          scmdCommand.CommandTimeout = 30
          ' The parameters must be attached before Fill runs the command, so that every
          ' placeholder in the WHERE text has a value. The same parameter objects cannot be reused
          ' on another command.
          scmdCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
            Using dtData As New clsDbProcessor.clsDtProcessor
              sdaAdapter.Fill(dtData)
              ' Several rows may match, but only the first is returned, and without ORDER BY which
              ' one that is is not fixed.
              If (dtData.Rows.Count > 0) Then
                drData = DirectCast(dtData.Rows(0), clsDbProcessor.clsDrProcessor)  ' Set DataRow to row from DataTable.
              End If
            End Using
          End Using
        End Using
        scnConnection.Close()
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw  ' Do not wrap Thread Abort exceptions.

    Catch ex As Exception
      Throw New ApplicationException("clsDbProcessor.GetDataRow: Error retrieving data from table ""Processor"": " & ex.Message, ex)
    End Try
    Return drData
  End Function

  '''<summary>
  '''Retrieve record from database using wildcard for string parameter conditions.
  '''</summary>
  Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbProcessor.clsDrProcessor
    ' Works like the filtered GetDataRow, except that string values are compared with LIKE.
    Dim drData As clsDbProcessor.clsDrProcessor = Nothing
    Try
      Dim strSQL As String
      Dim asFilters As New List(Of String)()
      strSQL = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor]"

      For Each sp As SqlClient.SqlParameter In aspParams
        If (Not sp.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' Only a String value selects LIKE, and the caller puts any wildcards in the value itself;
        ' "Ab%" matches values beginning with "Ab". A value of Nothing or DBNull is not a String
        ' and falls through to "=".
        If TypeOf (sp.Value) Is String Then
          asFilters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
        Else
          asFilters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
        End If
      Next
      If (asFilters.Count > 0) Then
        strSQL &= " WHERE " & Join(asFilters.ToArray(), " AND ")
      End If

      Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scnConnection.Open()
        Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
          scmdCommand.CommandTimeout = 30
          scmdCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
            Using dtData As New clsDbProcessor.clsDtProcessor
              sdaAdapter.Fill(dtData)
              If (dtData.Rows.Count > 0) Then
                drData = DirectCast(dtData.Rows(0), clsDbProcessor.clsDrProcessor)  ' Set DataRow to row from DataTable.
              End If
            End Using
          End Using
        End Using
        scnConnection.Close()
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw  ' Do not wrap Thread Abort exceptions.

    Catch ex As Exception
      Throw New ApplicationException("clsDbProcessor.GetDataRow: Error retrieving data from table ""Processor"": " & ex.Message, ex)
    End Try
    Return drData
  End Function

  '''<summary>
  '''Retrieve single record from database.
  '''</summary>
  '''<returns>clsDrProcessor for retrieved row, or Nothing if Row with given argument values doesn't exist.</returns>
  '''<exception cref="System.Exception">Thrown if SQL error encountered.</exception>
  '''
  Friend Shared Function GetDataRow(ByVal lngfldProcessorID As Long) As clsDbProcessor.clsDrProcessor
    ' Looks the row up by its key. Nothing means no row has that fldProcessorID.
    Dim drData As clsDbProcessor.clsDrProcessor = Nothing
    Try
      Dim strSQL As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor] WHERE [fldProcessorID] = @fldProcessorID"
      Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scnConnection.Open()
        Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
          scmdCommand.CommandTimeout = 30
          ' AddWithValue infers the type from the Long argument, giving a bigint parameter like
          ' the one Update adds explicitly.
          scmdCommand.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)
          Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
            Using dtData As New clsDbProcessor.clsDtProcessor
              sdaAdapter.Fill(dtData)
              If (dtData.Rows.Count > 0) Then
                drData = DirectCast(dtData.Rows(0), clsDbProcessor.clsDrProcessor)  ' Set DataRow to row from DataTable.
              End If
            End Using
          End Using
        End Using
        scnConnection.Close()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw  ' Do not wrap Thread Abort exceptions.
    Catch ex As Exception
      Throw New ApplicationException("clsDbProcessor.GetDataRow: Error retrieving data from table ""Processor"": " & ex.Message, ex)
    End Try
    Return drData
  End Function

  '''<summary>
  '''Retrieve entire "Processor" table from database.
  '''</summary>
  '''<returns>clsDtProcessor containing all records in table.</returns>
  '''<exception cref="Exception">Thrown if SQL error encountered.</exception>
  '''
  Friend Shared Function GetDataTable() As clsDbProcessor.clsDtProcessor
    ' Unlike GetDataRow, these table reads return an empty table rather than Nothing when no row
    ' matches. dtData is assigned only inside Try, and every failure path rethrows, so the Return
    ' never sees it unassigned.
    Dim dtData As clsDbProcessor.clsDtProcessor
    Try
      Dim strSQL As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor]"
      Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scnConnection.Open()
        Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
          scmdCommand.CommandTimeout = 30
          Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
            ' Not wrapped in Using, because the filled table is handed to the caller, who then
            ' owns it.
            dtData = New clsDbProcessor.clsDtProcessor
            sdaAdapter.Fill(dtData)
          End Using
        End Using
        scnConnection.Close()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw  ' Do not wrap Thread Abort exceptions.
    Catch ex As Exception
      Throw New ApplicationException("clsDbProcessor.GetDataTable: Error retrieving data from table ""Processor"": " & ex.Message, ex)
    End Try
    Return dtData
  End Function

  '''<summary>
  '''Retrieve entire "Processor" table from database; sorted.
  '''</summary>
  '''<returns>clsDtProcessor containing all records in table.</returns>
  '''<exception cref="Exception">Thrown if SQL error encountered.</exception>
  '''
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbProcessor.clsDtProcessor
    ' Returns every row, in the order produced by the OrderByTerm result, and an empty table when
    ' Processor is empty.
    Dim dtData As clsDbProcessor.clsDtProcessor
    Try
      ' strOrderBy is appended as raw SQL text, so it must be a valid ORDER BY list such as
      ' "[fldProcessorName] ASC".
      Dim strSQL As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor] ORDER BY " & OrderByTerm(strOrderBy)
      Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scnConnection.Open()
        Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
          scmdCommand.CommandTimeout = 30
          Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
            dtData = New clsDbProcessor.clsDtProcessor
            sdaAdapter.Fill(dtData)
          End Using
        End Using
        scnConnection.Close()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw  ' Do not wrap Thread Abort exceptions.
    Catch ex As Exception
      Throw New ApplicationException("clsDbProcessor.GetDataTable: Error retrieving data from table ""Processor"": " & ex.Message, ex)
    End Try
    Return dtData
  End Function

  '''<summary>
  '''Retrieve records from database.
  '''</summary>
  '''<returns>clsDtProcessor containing records in table.</returns>
  '''<exception cref="Exception">Thrown if SQL error encountered.</exception>
  '''
  Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbProcessor.clsDtProcessor
    ' Returns all rows equal to every parameter. With no parameters no WHERE is added, and the
    ' whole table comes back, as with the parameterless overload.
    Dim dtData As clsDbProcessor.clsDtProcessor
    Try
      Dim strSQL As String
      Dim asFilters As New List(Of String)()
      strSQL = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor]"
      For Each sp As SqlClient.SqlParameter In aspParams
        If (Not sp.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        asFilters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
      Next
      If (asFilters.Count > 0) Then
        strSQL &= " WHERE " & Join(asFilters.ToArray(), " AND ")
      End If
      Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scnConnection.Open()
        Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
          scmdCommand.CommandTimeout = 30
          ' Attached before Fill so that each "@name" in the WHERE text is bound to its value.
          scmdCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
            dtData = New clsDbProcessor.clsDtProcessor
            sdaAdapter.Fill(dtData)
          End Using
        End Using
        scnConnection.Close()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw  ' Do not wrap Thread Abort exceptions.
    Catch ex As Exception
      Throw New ApplicationException("clsDbProcessor.GetDataTable: Error retrieving data from table ""Processor"": " & ex.Message, ex)
    End Try
    Return dtData
  End Function

  '''<summary>
  '''Retrieve records from database; sorted.
  '''</summary>
  '''<returns>clsDtProcessor containing records in table.</returns>
  '''<exception cref="Exception">Thrown if SQL error encountered.</exception>
  '''
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbProcessor.clsDtProcessor
    ' Filters exactly as the ParamArray GetDataTable does, then sorts.
    Dim dtData As clsDbProcessor.clsDtProcessor
    Try
      Dim strSQL As String
      Dim asFilters As New List(Of String)()
      strSQL = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor]"
      For Each sp As SqlClient.SqlParameter In aspParams
        If (Not sp.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        asFilters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
      Next
      If (asFilters.Count > 0) Then
        strSQL &= " WHERE " & Join(asFilters.ToArray(), " AND ")
      End If
      ' ORDER BY must follow WHERE in SQL, so it is appended only after the filters. With
      ' "@fldProcessorCity" the text ends " WHERE [fldProcessorCity] = @fldProcessorCity ORDER BY
      ' " followed by OrderByTerm's result.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scnConnection.Open()
        Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
          scmdCommand.CommandTimeout = 30
          scmdCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
            dtData = New clsDbProcessor.clsDtProcessor
            sdaAdapter.Fill(dtData)
          End Using
        End Using
        scnConnection.Close()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw  ' Do not wrap Thread Abort exceptions.
    Catch ex As Exception
      Throw New ApplicationException("clsDbProcessor.GetDataTable: Error retrieving data from table ""Processor"": " & ex.Message, ex)
    End Try
    Return dtData
  End Function

  '''<summary>
  '''Retrieve records from database using wildcard for string parameter conditions.
  '''</summary>
  '''<returns>clsDtProcessor containing records filtered on parameters.</returns>
  '''<exception cref="Exception">Thrown if SQL error encountered.</exception>
  '''<remarks>Records where fld value is NULL will not be returned if search string contains a fld value.</remarks>
  '''
  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbProcessor.clsDtProcessor
    ' Returns all rows matching every filter, using LIKE for string values and = for the rest.
    Dim dtData As clsDbProcessor.clsDtProcessor
    Try
      Dim strSQL As String
      Dim asFilters As New List(Of String)()
      strSQL = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor]"
      For Each sp As SqlClient.SqlParameter In aspParams
        If (Not sp.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' "@fldProcessorName" = "%Ab%" together with "@fldProcessorID" = 7 gives " WHERE
        ' [fldProcessorName] LIKE @fldProcessorName AND [fldProcessorID] = @fldProcessorID". The
        ' Long value picks "=" because it is not a String.
        If TypeOf (sp.Value) Is String Then
          asFilters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
        Else
          asFilters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
        End If
      Next
      If (asFilters.Count > 0) Then
        strSQL &= " WHERE " & Join(asFilters.ToArray(), " AND ")
      End If

      Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scnConnection.Open()
        Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
          scmdCommand.CommandTimeout = 30
          scmdCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
            dtData = New clsDbProcessor.clsDtProcessor
            sdaAdapter.Fill(dtData)
          End Using
        End Using
        scnConnection.Close()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw  ' Do not wrap Thread Abort exceptions.
    Catch ex As Exception
      Throw New ApplicationException("clsDbProcessor.GetDataTable: Error retrieving data from table ""Processor"": " & ex.Message, ex)
    End Try
    Return dtData
  End Function

  '''<summary>
  '''Retrieve records from database using wildcard for string parameter conditions; sorted.
  '''</summary>
  '''<returns>clsDtProcessor containing records filtered on parameters.</returns>
  '''<exception cref="Exception">Thrown if SQL error encountered.</exception>
  '''<remarks>Records where fld value is NULL will not be returned if search string contains a fld value.</remarks>
  '''
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbProcessor.clsDtProcessor
    ' Combines the LIKE filtering of GetDataTableLike with the trailing ORDER BY used by
    ' GetDataTableSort.
    Dim dtData As clsDbProcessor.clsDtProcessor
    Try
      Dim strSQL As String
      Dim asFilters As New List(Of String)()
      strSQL = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor]"
      For Each sp As SqlClient.SqlParameter In aspParams
        If (Not sp.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' The choice is made per parameter, so a single call can mix LIKE and = conditions.
        If TypeOf (sp.Value) Is String Then
          asFilters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
        Else
          asFilters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
        End If
      Next
      If (asFilters.Count > 0) Then
        strSQL &= " WHERE " & Join(asFilters.ToArray(), " AND ")
      End If
      ' Appended after the WHERE clause, and even when there are no filters, so the text is then
      ' "FROM [Processor] ORDER BY " followed by OrderByTerm's result.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scnConnection.Open()
        Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
          scmdCommand.CommandTimeout = 30
          scmdCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
            dtData = New clsDbProcessor.clsDtProcessor
            sdaAdapter.Fill(dtData)
          End Using
        End Using
        scnConnection.Close()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw  ' Do not wrap Thread Abort exceptions.
    Catch ex As Exception
      Throw New ApplicationException("clsDbProcessor.GetDataTable: Error retrieving data from table ""Processor"": " & ex.Message, ex)
    End Try
    Return dtData
  End Function

  '''<summary>
  '''Retrieve records from database using primary key match.
  '''</summary>
  '''<returns>clsDtProcessor containing records filtered on primary key.</returns>
  '''<exception cref="Exception">Thrown if SQL error encountered.</exception>
  '''
  Friend Shared Function GetDataTable(ByVal lngfldProcessorID As Long) As clsDbProcessor.clsDtProcessor
    ' Key lookup returned as a table that holds the rows whose fldProcessorID equals the argument,
    ' and is empty when none does.
    Dim dtData As clsDbProcessor.clsDtProcessor
    Try
      Dim strSQL As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor] WHERE [fldProcessorID] = @fldProcessorID"
      Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scnConnection.Open()
        Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
          scmdCommand.CommandTimeout = 30
          ' Typed as bigint from the Long argument, matching the key parameter in Update.
          scmdCommand.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)
          Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
            dtData = New clsDbProcessor.clsDtProcessor
            sdaAdapter.Fill(dtData)
          End Using
        End Using
        scnConnection.Close()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw  ' Do not wrap Thread Abort exceptions.
    Catch ex As Exception
      Throw New ApplicationException("clsDbProcessor.GetDataTable: Error retrieving data from table ""Processor"": " & ex.Message, ex)
    End Try
    Return dtData
  End Function

  '''<summary>
  '''Retrieve records from database using primary key match; sorted.
  '''</summary>
  '''<returns>clsDtProcessor containing records filtered on primary key.</returns>
  '''<exception cref="Exception">Thrown if SQL error encountered.</exception>
  '''
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldProcessorID As Long) As clsDbProcessor.clsDtProcessor
    ' A call with a Long second argument binds to this overload and not to the ParamArray one,
    ' because the ParamArray overload needs SqlParameter values.
    Dim dtData As clsDbProcessor.clsDtProcessor
    Try
      ' The ORDER BY comes straight after the key condition in one fixed string.
      Dim strSQL As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor] WHERE [fldProcessorID] = @fldProcessorID ORDER BY " & OrderByTerm(strOrderBy)
      Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scnConnection.Open()
        Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
          scmdCommand.CommandTimeout = 30
          scmdCommand.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)
          Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
            dtData = New clsDbProcessor.clsDtProcessor
            sdaAdapter.Fill(dtData)
          End Using
        End Using
        scnConnection.Close()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw  ' Do not wrap Thread Abort exceptions.
    Catch ex As Exception
      Throw New ApplicationException("clsDbProcessor.GetDataTable: Error retrieving data from table ""Processor"": " & ex.Message, ex)
    End Try
    Return dtData
  End Function

  ''' <summary>
  ''' Returns the whole table inside a typed data set instead of a bare table, for callers that need
  ''' a DataSet.
  ''' </summary>
  Friend Shared Function GetDataSet() As clsDsProcessor
    Dim dsDataSet As clsDsProcessor
    Try
      Dim strSQL As String = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive] FROM [Processor]"

      Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scnConnection.Open()
        Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
          scmdCommand.CommandTimeout = 30
          Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
            dsDataSet = New clsDsProcessor
            ' Fill loads the rows into the DataSet table named "Processor", creating that table if
            ' the DataSet has none by that name.
            sdaAdapter.Fill(dsDataSet, "Processor")
          End Using
        End Using
        scnConnection.Close()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw  ' Do not wrap Thread Abort exceptions.
    Catch ex As Exception
      Throw New ApplicationException("clsDbProcessor.GetDataSet: Error retrieving data from table ""Processor"": " & ex.Message, ex)
    End Try
    Return dsDataSet
  End Function

End Class
