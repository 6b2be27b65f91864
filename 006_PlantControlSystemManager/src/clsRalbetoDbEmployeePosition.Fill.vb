' Reads rows of the EmployeePosition table into a caller's DataSet, under the table name held in
' FieldNameEmployeePosition. Every overload builds the same three-column SELECT. Some add a WHERE
' clause built from SqlParameter names (equality, or LIKE for string values), some filter on a
' single ID, and the Sort variants append an ORDER BY taken from OrderByTerm. Overloads without a
' SqlConnection argument open and dispose their own connection from
' Connection.RalbetoConnectionString. The rest run on the caller's connection, and optionally its
' transaction. Any failure other than a thread abort comes back as an ApplicationException that
' wraps the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbEmployeePosition

#Region " Table Constants "

#End Region 'Table Constants

#Region " Fill "

  '******************************************************************************
  'Fill:
  '
  'Parameters: DataSet to hold data, Parameters to filter data
  '
  'Returns: Nothing
  '
  'Modification history:
  '
  ' Date      Reason
  ' 06/12/09  Created
  '******************************************************************************
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

    ' Builds one equality test per parameter and runs the query on a private connection. Called
    ' with no parameters, the WHERE clause is left off and the whole table is read.
    Try

      Dim strSql As String
      Dim aspParam As SqlParameter
      ' Collects one condition text per parameter; the conditions are later joined with AND, so
      ' every filter must hold for a row to be returned.
      Dim astrWheres As New List(Of String)

      strSql = "SELECT " & _
                "[EmployeePositionID], " & _
                "[EmployeePosition], " & _
                "[EmployeePositionIsAllowPriceChange] " & _
                "FROM [EmployeePosition]"

      ' The column name comes from the parameter name, so the name must be "@" followed by a real
      ' column of EmployeePosition. Passing Nothing instead of an array makes this loop throw, and
      ' that error is reported through the wrapper in the catch below.
      For Each aspParam In aspParams
        ' This validation exception is raised inside the Try, so the generic catch wraps it again
        ' before the caller sees it.
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If

        ' Trim strips "@" from both ends of the name to get the column, and the untouched name
        ' serves as the placeholder. For example, "@EmployeePositionID" yields
        ' "[EmployeePositionID] = @EmployeePositionID". Only the value travels as a parameter; the
        ' name text goes into the SQL as written.
        astrWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
      Next

      If astrWheres.Count > 0 Then
        ' With parameters @EmployeePosition and @EmployeePositionIsAllowPriceChange, this appends
        ' " WHERE [EmployeePosition] = @EmployeePosition AND [EmployeePositionIsAllowPriceChange]
        ' = @EmployeePositionIsAllowPriceChange".
        strSql &= " WHERE " & Join(astrWheres.ToArray, " AND ")
      End If

      ' This overload owns its connection. The Using block disposes it even when the query throws,
      ' so no connection is left open on the error path.
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          ' Allows the query 15 seconds before SqlClient abandons it with a timeout error, which
          ' the catch below then wraps.
          scCommand.CommandTimeout = 15
          ' The same parameter objects whose names built the WHERE text are attached here, so each
          ' placeholder in the SQL has a matching value.
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            ' The adapter appends the result to the DataSet table named by
            ' FieldNameEmployeePosition, creating that table if it is absent. Rows already in the
            ' table are not removed first, so repeated calls accumulate rows unless the table has
            ' a primary key that lets matching rows be merged.
            sdaDataAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
          End Using
        End Using

        ' Closes explicitly on the success path; the disposal at End Using covers the case where
        ' Fill threw before reaching this line.
        scConnection.Close()
      End Using 'scConnection

    Catch ex As System.Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not turned into an ApplicationException by
      ' the generic handler below.
      Throw 'Don't whine about ProgramExit!!!

    Catch ex As Exception
      ' Keeps the original exception as InnerException and prefixes its message with the class,
      ' method and table, so callers can catch a single exception type.
      Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
    End Try

  End Sub 'Fill

  '******************************************************************************
  'Fill:
  '
  'Parameters: DataSet to hold data, Order By Clause, Parameters to filter data
  '
  'Returns: Nothing
  '
  'Modification history:
  '
  ' Date      Reason
  ' 06/12/09  Created
  '******************************************************************************
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                             ByVal ParamArray aspParams() As SqlParameter)

    ' Runs the same equality-filtered query on a private connection, then orders the rows with the
    ' term produced by OrderByTerm from strOrderBy.
    Try

      Dim strSql As String
      Dim aspParam As SqlParameter
      Dim astrWheres As New List(Of String)

      strSql = "SELECT " & _
                "[EmployeePositionID], " & _
                "[EmployeePosition], " & _
                "[EmployeePositionIsAllowPriceChange] " & _
                "FROM [EmployeePosition]"

      ' The same naming rule as in Fill applies here: the column is the name minus "@", and a name
      ' without the leading "@" aborts the call before any SQL runs.
      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If

        astrWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
      Next

      If astrWheres.Count > 0 Then
        ' The WHERE clause is added before ORDER BY because SQL requires that order. Appending the
        ' filter after the sort would produce a statement the server rejects.
        strSql &= " WHERE " & Join(astrWheres.ToArray, " AND ")
      End If

      ' strOrderBy is pasted into the SQL as text, not sent as a parameter. It must be a valid
      ' ORDER BY list such as "[EmployeePosition] DESC".
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          ' The parameters must be attached before the adapter runs the command; otherwise the
          ' placeholders in the WHERE text would have no values.
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            ' Rows go into the same DataSet table that the unsorted overloads use. The order only
            ' holds for rows added by this call, not for rows the table already had.
            sdaDataAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
          End Using
        End Using

        scConnection.Close()
      End Using 'scConnection

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Don't whine about ProgramExit!!!

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
    End Try

  End Sub 'FillSort

  '******************************************************************************
  'Fill:
  '
  'Parameters: DataSet to hold data, Parameters to filter data (using LIKE when value is string)
  '
  'Returns: Nothing
  '
  'Modification history:
  '
  ' Date      Reason
  ' 06/14/09  Created
  '******************************************************************************
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                         ByVal ParamArray aspParams() As SqlParameter)

    ' Like the parameter overload of Fill, but a parameter holding a String is matched with LIKE,
    ' so the caller can pass patterns. Rows come back from a private connection.
    Try

      Dim strSql As String
      Dim aspParam As SqlParameter
      Dim astrWheres As New List(Of String)

      strSql = "SELECT " & _
                "[EmployeePositionID], " & _
                "[EmployeePosition], " & _
                "[EmployeePositionIsAllowPriceChange] " & _
                "FROM [EmployeePosition]"

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If

        ' The comparison is chosen by the runtime type of the value, not by the parameter's
        ' SqlDbType. A Nothing or DBNull value is not a String and therefore gets "=".
        If TypeOf aspParam.Value Is String Then
          ' Wildcards are not added here; the caller puts them in the value. For example,
          ' @EmployeePosition = "Shift%" yields "[EmployeePosition] LIKE @EmployeePosition" and
          ' matches every position starting with "Shift".
          astrWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
        Else
          ' Non-string values such as an Integer 3 for @EmployeePositionID keep an exact
          ' comparison: "[EmployeePositionID] = @EmployeePositionID".
          astrWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        End If
      Next

      If astrWheres.Count > 0 Then
        strSql &= " WHERE " & Join(astrWheres.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        ' A fresh command on the private connection; the same 15-second limit and wrapping rules
        ' as the other overloads apply.
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            ' The pattern-matched rows are appended to the same DataSet table as every other
            ' overload in this class.
            sdaDataAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
          End Using
        End Using

        scConnection.Close()
      End Using 'scConnection

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Don't whine about ProgramExit!!!

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
    End Try

  End Sub 'FillLike

  '******************************************************************************
  'Fill:
  '
  'Parameters: DataSet to hold data, Order By Clause, Parameters to filter data (using 
  '            LIKE when value is string)
  '
  'Returns: Nothing
  '
  'Modification history:
  '
  ' Date      Reason
  ' 06/14/09  Created
  '******************************************************************************
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                         ByVal ParamArray aspParams() As SqlParameter)

    ' Combines FillLike's filtering (LIKE for strings, "=" for everything else) with an ORDER BY,
    ' on a connection opened and disposed here.
    Try

      Dim strSql As String
      Dim aspParam As SqlParameter
      Dim astrWheres As New List(Of String)

      strSql = "SELECT " & _
                "[EmployeePositionID], " & _
                "[EmployeePosition], " & _
                "[EmployeePositionIsAllowPriceChange] " & _
                "FROM [EmployeePosition]"

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If

        ' The same type test as FillLike. Conditions are still joined with AND, so a row must
        ' satisfy every pattern and every equality at once.
        If TypeOf aspParam.Value Is String Then
          astrWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
        Else
          astrWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        End If
      Next

      If astrWheres.Count > 0 Then
        strSql &= " WHERE " & Join(astrWheres.ToArray, " AND ")
      End If

      ' The ORDER BY goes after the finished WHERE clause. Whatever OrderByTerm returns becomes
      ' SQL text, unlike the filter values, which travel as parameters.
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          ' The parameter values, including any wildcard patterns, are sent as-is; only their
          ' names appear in the SQL text.
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            sdaDataAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
          End Using
        End Using

        scConnection.Close()
      End Using 'scConnection

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Don't whine about ProgramExit!!!

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
    End Try

  End Sub 'FillLikeSort

  '******************************************************************************
  'Fill:
  '
  'Parameters: DataSet to hold data, EmployeePosition Token
  '
  'Returns: Nothing
  '
  'Modification history:
  '
  ' Date      Reason
  ' 06/12/09  Created
  '******************************************************************************
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intEmployeePositionID As Integer)

    ' Reads the rows whose EmployeePositionID equals the given value, on a private connection.
    ' When no row has that ID, nothing is added and no error is raised.
    Try

      Dim strSql As String

      ' The filter is fixed to one column, so no name checking is needed as in the ParamArray
      ' overloads.
      strSql = "SELECT " & _
               "[EmployeePositionID], " & _
               "[EmployeePosition], " & _
               "[EmployeePositionIsAllowPriceChange] " & _
               "FROM [EmployeePosition]" & _
               " WHERE [EmployeePositionID] = @EmployeePositionID"

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          ' AddWithValue infers the SQL type from the Integer argument, so the ID is sent as an
          ' int parameter rather than spliced into the text.
          scCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            ' The matching rows are appended to the FieldNameEmployeePosition table, next to any
            ' rows earlier calls left there.
            sdaDataAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
          End Using
        End Using

        scConnection.Close()
      End Using 'scConnection

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Don't whine about ProgramExit!!!
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
    End Try

  End Sub 'Fill

  '******************************************************************************
  'Fill:
  '
  'Parameters: DataSet to hold data, Order By Clause, EmployeePosition Token
  '
  'Returns: Nothing
  '
  'Modification history:
  '
  ' Date      Reason
  ' 06/12/09  Created
  '******************************************************************************
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                             ByVal intEmployeePositionID As Integer)

    ' The single-ID lookup again, with an ORDER BY added from OrderByTerm, all on a connection
    ' this method opens and disposes.
    Try

      Dim strSql As String

      ' The fixed WHERE comes before ORDER BY in the same string. The sort only matters when
      ' several rows share the ID.
      strSql = "SELECT " & _
               "[EmployeePositionID], " & _
               "[EmployeePosition], " & _
               "[EmployeePositionIsAllowPriceChange] " & _
               "FROM [EmployeePosition]" & _
               " WHERE [EmployeePositionID] = @EmployeePositionID" & _
               " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          ' Only the ID is parameterized; the ordering text is already part of the SQL statement.
          scCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            sdaDataAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
          End Using
        End Using

        scConnection.Close()
      End Using 'scConnection

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Don't whine about ProgramExit!!!
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
    End Try

  End Sub 'FillSort

  '******************************************************************************
  'Fill:
  '
  'Parameters: DataSet to hold data, SqlConnection object
  '
  'Returns: Nothing
  '
  'Modification history:
  '
  ' Date      Reason
  ' 06/12/09  Created
  '******************************************************************************
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

    ' Reads every row of the table on a connection supplied by the caller. The caller keeps
    ' ownership: this method neither opens nor disposes the connection.
    Try

      Dim strSql As String

      ' There is no WHERE clause in this overload, so the whole table is read.
      strSql = "SELECT " & _
               "[EmployeePositionID], " & _
               "[EmployeePosition], " & _
               "[EmployeePositionIsAllowPriceChange] " & _
               "FROM [EmployeePosition]"

      ' Only the command is disposed here. If the connection is closed, the adapter's Fill opens
      ' it for the query and closes it again; an open connection is left open.
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          ' Rows are added to the DataSet table named by FieldNameEmployeePosition, the same as in
          ' the private-connection overloads.
          sdaDataAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
        End Using
      End Using 'scCommand

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Don't whine about ProgramExit!!!
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
    End Try

  End Sub 'Fill

  '******************************************************************************
  'Fill:
  '
  'Parameters: DataSet to hold data, Order By Clause, SqlConnection object
  '
  'Returns: Nothing
  '
  'Modification history:
  '
  ' Date      Reason
  ' 06/12/09  Created
  '******************************************************************************
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                             ByVal scConnection As SqlConnection)

    ' Reads the whole table in the order given by OrderByTerm, on the caller's connection, which
    ' is left in the state it was found.
    Try

      Dim strSql As String

      ' With no filter, ORDER BY follows FROM directly.
      strSql = "SELECT " & _
               "[EmployeePositionID], " & _
               "[EmployeePosition], " & _
               "[EmployeePositionIsAllowPriceChange] " & _
               "FROM [EmployeePosition]" & _
               " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          ' The sorted rows are appended; rows already in the table keep their places ahead of
          ' them.
          sdaDataAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
        End Using
      End Using 'scCommand

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Don't whine about ProgramExit!!!
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
    End Try

  End Sub 'FillSort

  '******************************************************************************
  'Fill:
  '
  'Parameters: DataSet to hold data, SqlConnection object, Parameters to filter data
  '
  'Returns: Nothing
  '
  'Modification history:
  '
  ' Date      Reason
  ' 06/12/09  Created
  '******************************************************************************
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
                         ByVal ParamArray aspParams() As SqlParameter)

    ' The equality-filter overload run on the caller's connection instead of a private one. Its
    ' filtering and error rules are the same as the private-connection version.
    Try

      Dim strSql As String
      Dim aspParam As SqlParameter
      Dim astrWheres As New List(Of String)

      strSql = "SELECT " & _
                "[EmployeePositionID], " & _
                "[EmployeePosition], " & _
                "[EmployeePositionIsAllowPriceChange] " & _
                "FROM [EmployeePosition]"

      For Each aspParam In aspParams
        ' A misnamed parameter is rejected before the caller's connection is used at all.
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If

        ' Same column-from-name rule: "@EmployeePosition" produces "[EmployeePosition] =
        ' @EmployeePosition".
        astrWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
      Next

      If astrWheres.Count > 0 Then
        strSql &= " WHERE " & Join(astrWheres.ToArray, " AND ")
      End If

      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        ' If the caller's connection has a pending local transaction, SqlClient refuses this
        ' command because no transaction is assigned to it. The overload at the end of this file
        ' takes a transaction for that case.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          sdaDataAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
        End Using
      End Using 'scCommand

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Don't whine about ProgramExit!!!
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
    End Try

  End Sub 'Fill

  '******************************************************************************
  'Fill:
  '
  'Parameters: DataSet to hold data, Order By Clause, SqlConnection object, 
  '            Parameters to filter data
  '
  'Returns: Nothing
  '
  'Modification history:
  '
  ' Date      Reason
  ' 06/12/09  Created
  '******************************************************************************
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                             ByVal scConnection As SqlConnection, _
                             ByVal ParamArray aspParams() As SqlParameter)

    ' Equality filters plus ordering, on the caller's connection. This is the caller-connection
    ' counterpart of the ParamArray FillSort.
    Try

      Dim strSql As String
      Dim aspParam As SqlParameter
      Dim astrWheres As New List(Of String)

      strSql = "SELECT " & _
                "[EmployeePositionID], " & _
                "[EmployeePosition], " & _
                "[EmployeePositionIsAllowPriceChange] " & _
                "FROM [EmployeePosition]"

      For Each aspParam In aspParams
        ' The check for the leading "@" runs before any SQL is sent; the wrapped error names the
        ' offending parameter.
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If

        astrWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
      Next

      If astrWheres.Count > 0 Then
        strSql &= " WHERE " & Join(astrWheres.ToArray, " AND ")
      End If

      ' The ordering text is appended only after the WHERE clause is complete, keeping SQL clause
      ' order.
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        ' Attaching the parameters is what supplies values to the placeholders named in the WHERE
        ' text.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          sdaDataAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
        End Using
      End Using 'scCommand

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Don't whine about ProgramExit!!!
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
    End Try

  End Sub 'FillSort

  '******************************************************************************
  'Fill:
  '
  'Parameters: DataSet to hold data, SqlConnection object, Parameters to filter data (using LIKE when value is string)
  '
  'Returns: Nothing
  '
  'Modification history:
  '
  ' Date      Reason
  ' 06/14/09  Created
  '******************************************************************************
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
                         ByVal ParamArray aspParams() As SqlParameter)

    ' The LIKE-for-strings filter run on the caller's connection; the connection's state and
    ' ownership stay with the caller.
    Try

      Dim strSql As String
      Dim aspParam As SqlParameter
      Dim astrWheres As New List(Of String)

      strSql = "SELECT " & _
                "[EmployeePositionID], " & _
                "[EmployeePosition], " & _
                "[EmployeePositionIsAllowPriceChange] " & _
                "FROM [EmployeePosition]"

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If

        ' The runtime value decides LIKE or "=". Changing a parameter's value from a String to a
        ' number switches its comparison without any change to its name.
        If TypeOf aspParam.Value Is String Then
          astrWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
        Else
          astrWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        End If
      Next

      If astrWheres.Count > 0 Then
        strSql &= " WHERE " & Join(astrWheres.ToArray, " AND ")
      End If

      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        ' The same parameter objects carry the patterns or exact values to the server.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          sdaDataAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
        End Using
      End Using 'scCommand

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Don't whine about ProgramExit!!!
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
    End Try

  End Sub 'FillLike

  '******************************************************************************
  'Fill:
  '
  'Parameters: DataSet to hold data, Order By Clause, SqlConnection object, 
  '            Parameters to filter data (using LIKE when value is string)
  '
  'Returns: Nothing
  '
  'Modification history:
  '
  ' Date      Reason
  ' 06/14/09  Created
  '******************************************************************************
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                         ByVal scConnection As SqlConnection, _
                         ByVal ParamArray aspParams() As SqlParameter)

    ' Pattern filtering plus ordering on the caller's connection. It has the same clause order and
    ' error wrapping as the private-connection FillLikeSort.
    Try

      Dim strSql As String
      Dim aspParam As SqlParameter
      Dim astrWheres As New List(Of String)

      strSql = "SELECT " & _
                "[EmployeePositionID], " & _
                "[EmployeePosition], " & _
                "[EmployeePositionIsAllowPriceChange] " & _
                "FROM [EmployeePosition]"

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If

        ' Strings become LIKE conditions, and all other values, including DBNull, become equality
        ' conditions.
        If TypeOf aspParam.Value Is String Then
          astrWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
        Else
          astrWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        End If
      Next

      If astrWheres.Count > 0 Then
        strSql &= " WHERE " & Join(astrWheres.ToArray, " AND ")
      End If

      ' The order term is added last, after any WHERE. With no parameters the statement is a plain
      ' SELECT of the whole table followed by ORDER BY.
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          sdaDataAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
        End Using
      End Using 'scCommand

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Don't whine about ProgramExit!!!
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
    End Try

  End Sub 'FillLikeSort

  '******************************************************************************
  'Fill:
  '
  'Parameters: DataSet to hold data, SqlConnection object, EmployeePosition Token
  '
  'Returns: Nothing
  '
  'Modification history:
  '
  ' Date      Reason
  ' 06/12/09  Created
  '******************************************************************************
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
                         ByVal intEmployeePositionID As Integer)

    ' Looks up rows by EmployeePositionID on the caller's connection; finding none leaves the
    ' DataSet table unchanged apart from its possible creation.
    Try

      Dim strSql As String

      strSql = "SELECT " & _
               "[EmployeePositionID], " & _
               "[EmployeePosition], " & _
               "[EmployeePositionIsAllowPriceChange] " & _
               "FROM [EmployeePosition]" & _
               " WHERE [EmployeePositionID] = @EmployeePositionID"

      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        ' The ID goes to the server as a typed parameter inferred from Integer.
        scCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          sdaDataAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
        End Using
      End Using 'scCommand

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Don't whine about ProgramExit!!!
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
    End Try

  End Sub 'Fill

  '******************************************************************************
  'Fill:
  '
  'Parameters: DataSet to hold data, Order By Clause, SqlConnection object, 
  '            EmployeePosition Token
  '
  'Returns: Nothing
  '
  'Modification history:
  '
  ' Date      Reason
  ' 06/12/09  Created
  '******************************************************************************
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                             ByVal scConnection As SqlConnection, _
                             ByVal intEmployeePositionID As Integer)

    ' The single-ID lookup with ordering, on the caller's connection.
    Try

      Dim strSql As String

      ' Both clauses are fixed in one expression: the WHERE on the ID comes first, then ORDER BY
      ' from OrderByTerm.
      strSql = "SELECT " & _
               "[EmployeePositionID], " & _
               "[EmployeePosition], " & _
               "[EmployeePositionIsAllowPriceChange] " & _
               "FROM [EmployeePosition]" & _
               " WHERE [EmployeePositionID] = @EmployeePositionID" & _
               " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        ' Only the ID value is parameterized here.
        scCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          sdaDataAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
        End Using
      End Using 'scCommand

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Don't whine about ProgramExit!!!
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
    End Try

  End Sub 'FillSort

  '******************************************************************************
  'Fill:
  '
  'Parameters: DataSet to hold data, SqlConnection object, SqlTransaction object
  '
  'Returns: Nothing
  '
  'Modification history:
  '
  ' Date      Reason
  ' 06/12/09  Created
  '******************************************************************************
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
                         ByVal stTransaction As SqlTransaction)

    ' Reads the whole table inside the caller's transaction. The command is enlisted in it, so it
    ' can run while that transaction is pending on the connection.
    Try

      Dim strSql As String

      ' No filter in this overload, so every row is read.
      strSql = "SELECT " & _
               "[EmployeePositionID], " & _
               "[EmployeePosition], " & _
               "[EmployeePositionIsAllowPriceChange] " & _
               "FROM [EmployeePosition]"

      ' The transaction passed to the constructor must belong to scConnection. SqlClient rejects
      ' the command when it does not, or when the connection has a pending transaction and none is
      ' given.
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          ' The rows come from the transaction's view of the table and are added to the DataSet
          ' table as in the other overloads.
          sdaDataAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
        End Using
      End Using 'scCommand

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Don't whine about ProgramExit!!!
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
    End Try

  End Sub 'Fill

  '******************************************************************************
  'Fill:
  '
  'Parameters: DataSet to hold data, Order By Clause, SqlConnection object, SqlTransaction object
  '
  'Returns: Nothing
  '
  'Modification history:
  '
  ' Date      Reason
  ' 06/12/09  Created
  '******************************************************************************
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                             ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction)

    ' The transactional whole-table read with an ORDER BY added; the connection and transaction
    ' both remain the caller's to commit, roll back or close.
    Try

      Dim strSql As String

      ' ORDER BY follows FROM directly because there is no filter.
      strSql = "SELECT " & _
               "[EmployeePositionID], " & _
               "[EmployeePosition], " & _
               "[EmployeePositionIsAllowPriceChange] " & _
               "FROM [EmployeePosition]" & _
               " ORDER BY " & OrderByTerm(strOrderBy)

      ' Enlisting in the transaction lets this sorted read run on a connection whose transaction
      ' has not been committed.
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          sdaDataAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
        End Using
      End Using 'scCommand

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Don't whine about ProgramExit!!!
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
    End Try

  End Sub 'FillSort

  '******************************************************************************
  'Fill:
  '
  'Parameters: DataSet to hold data, SqlConnection object, SqlTransaction object, 
  '            Parameters to filter data
  '
  'Returns: Nothing
  '
  'Modification history:
  '
  ' Date      Reason
  ' 06/12/09  Created
  '******************************************************************************
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
                         ByVal stTransaction As SqlTransaction, _
                         ByVal ParamArray aspParams() As SqlParameter)

    ' Equality-filtered read inside the caller's transaction, combining the ParamArray filter
    ' building with transaction enlistment.
    Try

      Dim strSql As String
      Dim aspParam As SqlParameter
      Dim astrWheres As New List(Of String)

      strSql = "SELECT " & _
                "[EmployeePositionID], " & _
                "[EmployeePosition], " & _
                "[EmployeePositionIsAllowPriceChange] " & _
                "FROM [EmployeePosition]"

      For Each aspParam In aspParams
        ' Names are checked before anything touches the transaction; the resulting exception is
        ' wrapped like any other failure.
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If

        ' Same rule: the column is the parameter name with "@" stripped, and each condition is "="
        ' even for strings.
        astrWheres.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
      Next

      If astrWheres.Count > 0 Then
        strSql &= " WHERE " & Join(astrWheres.ToArray, " AND ")
      End If

      ' Enlisting the command in the caller's transaction lets it run while that transaction is
      ' pending on the connection.
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' The values are bound to the placeholders written into the WHERE text above.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          ' The filtered rows are appended to the FieldNameEmployeePosition table; committing or
          ' rolling back the transaction later does not change what is already in the DataSet.
          sdaDataAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
        End Using
      End Using 'scCommand

    Catch ex As System.Threading.ThreadAbortException
      Throw 'Don't whine about ProgramExit!!!
    Catch ex As Exception
      ' As in every overload, the message names Fill and the table, and the original error is kept
      ' as InnerException.
      Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
    End Try

  End Sub 'Fill

#End Region 'Fill

End Class 'clsRalbetoDbEmployeePosition
