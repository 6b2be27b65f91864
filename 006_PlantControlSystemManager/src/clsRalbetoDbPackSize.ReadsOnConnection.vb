' Reads rows of the PackSize table, always the same three columns, through a SqlConnection the
' caller supplies, and returns them either in a clsRalbetoDtPackSize table or in a
' clsRalbetoDsPackSize set filled under the table name PackSize. Every method builds one SELECT
' string and may extend it with a WHERE clause and an ORDER BY clause. The WHERE clause comes from
' SqlParameter names or from a single PackSizeID; the ORDER BY clause comes from CheckOrderBy
' followed by OrderByTerm. The query then runs through a SqlCommand with a 15-second timeout and a
' SqlDataAdapter. No method opens or closes the connection itself. Failures other than
' ThreadAbortException reach the caller as an ApplicationException wrapping the original error.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbPackSize

#Region "Methods"

#Region "GetDataTable"

  '---------------------------------------------------------------------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtPackSize
  '---------------------------------------------------------------------------------------------------------------------------------------------------------------

    Try
      ' This is the plain read, with no WHERE and no ORDER BY, so every PackSize row comes back in
      ' whatever order the server returns it. An empty table still yields a new
      ' clsRalbetoDtPackSize with no rows, never Nothing.
      Dim strSQL As String =
        "SELECT " &
                   "[PackSizeID]" & ", " &
                   "[PackSizeDescription]" & ", " &
                   "[PackSizeEnabled]" &
          " FROM [PackSize]"

      ' The command only borrows scConnection. Disposing the command at End Using does not close
      ' the connection, so the caller can reuse it for the next read.
      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        ' CommandTimeout is counted in seconds. A query that runs longer raises a SqlException,
        ' which the general Catch below wraps like any other failure.
        scCommand.CommandTimeout = 15
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dtTemp As New clsRalbetoDtPackSize
          ' Fill opens scConnection if it is closed and closes it again when done. A connection
          ' that was already open is left open, so the caller's connection state is the same
          ' before and after the call.
          sdaAdapter.Fill(dtTemp)
          ' Returning from inside both Using blocks still disposes the adapter and the command on
          ' the way out. The filled table holds its own copy of the rows and does not depend on
          ' either object.
          Return dtTemp
        End Using 'sdaAdapter
      End Using   'scCommand

    Catch Ex As Threading.ThreadAbortException
      ' A thread abort is rethrown as it is, so it is not reported as a data error. The runtime
      ' would raise it again at the end of the Catch block in any case.
      Throw

    Catch Ex As Exception
      ' Connection failures, timeouts and SQL errors all end up here. The original exception is
      ' kept as InnerException, so SqlException details such as the server error number stay
      ' reachable beneath the generic message.
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: " &
        "Error retrieving data from table ""PackSize"": " &
        Ex.Message, Ex)
    End Try

  End Function 'GetDataTable


  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataTableSort( _
              ByVal strOrderBy As String, _
              ByVal scConnection As SqlConnection) As clsRalbetoDtPackSize
  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------

    Try
      ' CheckOrderBy runs before any SQL text exists. If it throws for strOrderBy, the Catch below
      ' wraps the exception and no command is ever created.
      CheckOrderBy(strOrderBy)
      ' The text from OrderByTerm is spliced into the SQL itself rather than bound as a parameter,
      ' because a SQL parameter carries a value and cannot name a column to sort by.
      Dim strSQL As String =
        "SELECT " &
                   "[PackSizeID]" & ", " &
                   "[PackSizeDescription]" & ", " &
                   "[PackSizeEnabled]" &
          " FROM [PackSize]" &
          " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dtTemp As New clsRalbetoDtPackSize
          sdaAdapter.Fill(dtTemp)
          Return dtTemp
        End Using 'sdaAdapter
      End Using   'scCommand

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: " &
        "Error retrieving data from table ""PackSize"": " &
        Ex.Message, Ex)
    End Try

  End Function 'GetDataTableSort


  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataTable _
          (ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPackSize
  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------

    Try
      ' This overload filters by parameters. Each SqlParameter supplies both the column to compare
      ' and the value to compare against, so the names the caller chooses decide the shape of the
      ' WHERE clause.
      Dim lstFields As New Collections.Generic.List(Of String)
      Dim scParameter As System.Data.SqlClient.SqlParameter

      ' Build SQL Select statement
      Dim strSQL As String =
        "SELECT " &
                   "[PackSizeID]" & ", " &
                   "[PackSizeDescription]" & ", " &
                   "[PackSizeEnabled]" &
          " FROM [PackSize]"

      ' Build WHERE Clause
      For Each scParameter In aspParams
        ' The throw happens inside the Try, so the caller gets this ApplicationException as the
        ' InnerException of a second one raised by the Catch below. The query is never sent.
        If scParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException(
          "Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
        ' The column is the parameter name with '@' stripped from both ends. For example,
        ' "@PackSizeEnabled" becomes "[PackSizeEnabled] = @PackSizeEnabled", and "@@PackSizeID"
        ' also gives "[PackSizeID]". A name that is not a PackSize column makes the server reject
        ' the query.
        lstFields.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
      Next
      ' With no parameters, the list stays empty and the WHERE keyword is left out. Calling with
      ' only a connection therefore returns every row, the same as the single-argument overload.
      If lstFields.Count > 0 Then
        ' The conditions are joined with AND, so a row must meet all of them. For example,
        ' parameters @PackSizeEnabled and @PackSizeDescription yield "WHERE [PackSizeEnabled] =
        ' @PackSizeEnabled AND [PackSizeDescription] = @PackSizeDescription".
        strSQL = strSQL & " WHERE " & Join(lstFields.ToArray, " AND ")
      End If

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        ' The same parameter objects whose names built the WHERE text are attached here, so each
        ' placeholder has a bound value. The values themselves never become part of the SQL
        ' string.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dtTemp As New clsRalbetoDtPackSize
          sdaAdapter.Fill(dtTemp)
          Return dtTemp
        End Using 'sdaAdapter
      End Using   'scCommand

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: " &
        "Error retrieving data from table ""PackSize"": " &
        Ex.Message, Ex)
    End Try

  End Function 'GetDataTable


  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataTableSort _
          (ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPackSize
  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------

    Try
      ' The WHERE clause is built exactly as in the unsorted parameter overload, and the caller's
      ' sort is then added after it.
      Dim lstFields As New Collections.Generic.List(Of String)
      Dim scParameter As System.Data.SqlClient.SqlParameter

      ' Build SQL Select statement
      Dim strSQL As String =
        "SELECT " &
                   "[PackSizeID]" & ", " &
                   "[PackSizeDescription]" & ", " &
                   "[PackSizeEnabled]" &
          " FROM [PackSize]"

      ' Build WHERE Clause
      For Each scParameter In aspParams
        If scParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException(
          "Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
        lstFields.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
      Next
      If lstFields.Count > 0 Then
        strSQL = strSQL & " WHERE " & Join(lstFields.ToArray, " AND ")
      End If
      ' In this overload the ordering check comes after the WHERE loop. A parameter name without
      ' '@' is therefore reported before any problem raised by CheckOrderBy, and both happen
      ' before the server is contacted.
      CheckOrderBy(strOrderBy)
      ' ORDER BY must be appended after the WHERE clause because SQL allows it only at the end of
      ' the statement. Moving this line above the loop would produce invalid syntax whenever
      ' parameters are given.
      strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        ' Only the filter values are bound. The ordering text is already part of strSQL, so there
        ' is no parameter for it.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dtTemp As New clsRalbetoDtPackSize
          sdaAdapter.Fill(dtTemp)
          Return dtTemp
        End Using 'sdaAdapter
      End Using   'scCommand

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: " &
        "Error retrieving data from table ""PackSize"": " &
        Ex.Message, Ex)
    End Try

  End Function 'GetDataTableSort


  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataTableLike( _
              ByVal scConnection As SqlConnection, _
              ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPackSize
  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------

    Try
      ' This LIKE variant picks the comparison for each parameter from the runtime type of its
      ' Value, not from its DbType.
      Dim scParameter As System.Data.SqlClient.SqlParameter
      Dim lstFields As New Collections.Generic.List(Of String)

      ' Build SQL Select statement
      Dim strSQL As String =
        "SELECT " &
                   "[PackSizeID]" & ", " &
                   "[PackSizeDescription]" & ", " &
                   "[PackSizeEnabled]" &
          " FROM [PackSize]"

      ' Build WHERE Clause
      For Each scParameter In aspParams
        If scParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException(
          "Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
        ' A String value produces a LIKE test, and any wildcards come from the caller inside the
        ' value. For example, Value "Box%" for @PackSizeDescription matches descriptions that
        ' start with Box; % and _ in the value act as wildcards.
        If TypeOf scParameter.Value Is String Then
          lstFields.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
        Else
          ' Every other Value type uses =, for example a Boolean for PackSizeEnabled or an Integer
          ' for PackSizeID. A Value of Nothing or DBNull.Value is not a String, so it also takes
          ' this branch.
          lstFields.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
        End If
      Next
      If lstFields.Count > 0 Then
        ' LIKE and = conditions can mix under AND. For example: "WHERE [PackSizeDescription] LIKE
        ' @PackSizeDescription AND [PackSizeEnabled] = @PackSizeEnabled".
        strSQL = strSQL & " WHERE " & Join(lstFields.ToArray, " AND ")
      End If

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        ' The parameters keep their own values, so a pattern such as "%500%" reaches the server
        ' unchanged as the right-hand side of LIKE.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dtTemp As New clsRalbetoDtPackSize
          sdaAdapter.Fill(dtTemp)
          Return dtTemp
        End Using 'sdaAdapter
      End Using   'scCommand

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: " &
        "Error retrieving data from table ""PackSize"": " &
        Ex.Message, Ex)
    End Try

  End Function 'GetDataTableLike


  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataTableLikeSort( _
              ByVal strOrderBy As String, _
              ByVal scConnection As SqlConnection, _
              ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPackSize
  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------

    Try
      ' The filtering is the same LIKE-or-equals choice as in GetDataTableLike, and the caller's
      ' ordering is applied to the matching rows.
      Dim scParameter As System.Data.SqlClient.SqlParameter
      Dim lstFields As New Collections.Generic.List(Of String)

      ' Build SQL Select statement
      Dim strSQL As String =
        "SELECT " &
                   "[PackSizeID]" & ", " &
                   "[PackSizeDescription]" & ", " &
                   "[PackSizeEnabled]" &
          " FROM [PackSize]"

      ' Build WHERE Clause
      For Each scParameter In aspParams
        If scParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException(
          "Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
        If TypeOf scParameter.Value Is String Then
          lstFields.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
        Else
          lstFields.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
        End If
      Next
      If lstFields.Count > 0 Then
        strSQL = strSQL & " WHERE " & Join(lstFields.ToArray, " AND ")
      End If
      ' CheckOrderBy only runs once every parameter name has passed the '@' check. With several
      ' problems at once, the name error is the one reported.
      CheckOrderBy(strOrderBy)
      ' Rows matched by a LIKE pattern carry no useful order of their own, so this clause is the
      ' only thing that fixes their sequence in the result.
      strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dtTemp As New clsRalbetoDtPackSize
          sdaAdapter.Fill(dtTemp)
          Return dtTemp
        End Using 'sdaAdapter
      End Using   'scCommand

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: " &
        "Error retrieving data from table ""PackSize"": " &
        Ex.Message, Ex)
    End Try

  End Function 'GetDataTableLikeSort


  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataTable _
          (ByVal scConnection As SqlConnection, _
           ByVal intPackSizeID As Integer) As clsRalbetoDtPackSize
  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------

    Try
      ' This is a key lookup that binds the Integer as @PackSizeID. A missing ID gives an empty
      ' table rather than an exception, so callers detect "not found" by checking Rows.Count.
      Dim strSQL As String =
        "SELECT " &
                   "[PackSizeID]" & ", " &
                   "[PackSizeDescription]" & ", " &
                   "[PackSizeEnabled]" &
          " FROM [PackSize]" &
         " WHERE " & "[PackSizeID]" & " = @PackSizeID"

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        ' AddWithValue infers the SQL type from the Integer argument and produces an int
        ' parameter, so the ID never travels as text.
        scCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dtTemp As New clsRalbetoDtPackSize
          sdaAdapter.Fill(dtTemp)
          Return dtTemp
        End Using 'sdaAdapter
      End Using   'scCommand

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: " &
        "Error retrieving data from table ""PackSize"": " &
        Ex.Message, Ex)
    End Try

  End Function 'GetDataTable


  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataTableSort _
          (ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal intPackSizeID As Integer) As clsRalbetoDtPackSize
  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------

    Try
      ' Sorting an ID lookup orders only the rows that match that PackSizeID. As in the first
      ' sorted overload, CheckOrderBy runs before the string is assembled.
      CheckOrderBy(strOrderBy)
      Dim strSQL As String =
        "SELECT " &
                   "[PackSizeID]" & ", " &
                   "[PackSizeDescription]" & ", " &
                   "[PackSizeEnabled]" &
          " FROM [PackSize]" &
         " WHERE " & "[PackSizeID]" & " = @PackSizeID" &
          " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        ' The parameter is bound after the SQL text is fixed. WHERE and ORDER BY are already in
        ' place, and only the value remains to be supplied.
        scCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dtTemp As New clsRalbetoDtPackSize
          sdaAdapter.Fill(dtTemp)
          Return dtTemp
        End Using 'sdaAdapter
      End Using   'scCommand

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: " &
        "Error retrieving data from table ""PackSize"": " &
        Ex.Message, Ex)
    End Try

  End Function 'GetDataTableSort


#End Region 'GetDataTable

#Region "GetDataSet"


  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsPackSize
  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------

    Try
      ' This is the DataSet counterpart of the plain GetDataTable read: the query is the same, but
      ' the rows arrive inside a clsRalbetoDsPackSize.
      Dim strSQL As String =
        "SELECT " &
                   "[PackSizeID]" & ", " &
                   "[PackSizeDescription]" & ", " &
                   "[PackSizeEnabled]" &
          " FROM [PackSize]"

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dsTemp As New clsRalbetoDsPackSize
          ' Passing "PackSize" as the source name makes Fill put the rows into the set's table of
          ' that name, creating the table if the set lacks one. Code that reads the result should
          ' look the table up under that name.
          sdaAdapter.Fill(dsTemp, "PackSize")
          ' The adapter and command are disposed as the Using blocks unwind, but the DataSet keeps
          ' its rows because it is disconnected from both.
          Return dsTemp
        End Using 'sdaAdapter
      End Using   'scCommand

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      ' Every DataSet read uses the GetDataSet prefix in its message, and every DataTable read
      ' uses GetDataTable, so log entries show which family of reads failed.
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataSet: " &
        "Error retrieving data from table ""PackSize"": " &
        Ex.Message, Ex)
    End Try

  End Function 'GetDataSet


  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection) As clsRalbetoDsPackSize
  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------

    Try
      ' This is the DataSet form of the sorted plain read. Fill adds the rows in the order the
      ' server sends them, so the ORDER BY survives as row order in the PackSize table.
      CheckOrderBy(strOrderBy)
      Dim strSQL As String =
        "SELECT " &
                   "[PackSizeID]" & ", " &
                   "[PackSizeDescription]" & ", " &
                   "[PackSizeEnabled]" &
          " FROM [PackSize]" &
          " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dsTemp As New clsRalbetoDsPackSize
          ' Only the target object differs from GetDataTableSort. The SQL string and the timeout
          ' are identical.
          sdaAdapter.Fill(dsTemp, "PackSize")
          Return dsTemp
        End Using 'sdaAdapter
      End Using   'scCommand

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataSet: " &
        "Error retrieving data from table ""PackSize"": " &
        Ex.Message, Ex)
    End Try

  End Function 'GetDataSetSort


  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataSet _
          (ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPackSize
  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------

    Try
      ' This is the DataSet form of the parameter-filtered read. Parameter names still turn into
      ' column names, so a name only works if it matches a PackSize column.
      Dim lstFields As New Collections.Generic.List(Of String)
      Dim scParameter As System.Data.SqlClient.SqlParameter

      ' Build SQL Select statement
      Dim strSQL As String =
        "SELECT " &
                   "[PackSizeID]" & ", " &
                   "[PackSizeDescription]" & ", " &
                   "[PackSizeEnabled]" &
          " FROM [PackSize]"

      ' Build WHERE Clause
      For Each scParameter In aspParams
        ' A name such as "PackSizeID" without '@' is refused here and never reaches the SQL text.
        ' As in the DataTable version, the error arrives wrapped twice.
        If scParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException(
          "Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
        lstFields.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
      Next
      If lstFields.Count > 0 Then
        ' An empty aspParams array leaves the query unfiltered, so the set receives every row.
        strSQL = strSQL & " WHERE " & Join(lstFields.ToArray, " AND ")
      End If

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        ' The parameter objects are added to this command's collection. That collection is
        ' discarded together with the command when the Using block ends.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dsTemp As New clsRalbetoDsPackSize
          sdaAdapter.Fill(dsTemp, "PackSize")
          Return dsTemp
        End Using 'sdaAdapter
      End Using   'scCommand

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataSet: " &
        "Error retrieving data from table ""PackSize"": " &
        Ex.Message, Ex)
    End Try

  End Function 'GetDataSet


  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataSetSort _
          (ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPackSize
  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------

    Try
      ' This filtered and sorted DataSet read appends WHERE from the parameters and then ORDER BY
      ' from strOrderBy, the only order SQL accepts.
      Dim lstFields As New Collections.Generic.List(Of String)
      Dim scParameter As System.Data.SqlClient.SqlParameter

      ' Build SQL Select statement
      Dim strSQL As String =
        "SELECT " &
                   "[PackSizeID]" & ", " &
                   "[PackSizeDescription]" & ", " &
                   "[PackSizeEnabled]" &
          " FROM [PackSize]"

      ' Build WHERE Clause
      For Each scParameter In aspParams
        If scParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException(
          "Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
        lstFields.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
      Next
      If lstFields.Count > 0 Then
        strSQL = strSQL & " WHERE " & Join(lstFields.ToArray, " AND ")
      End If
      CheckOrderBy(strOrderBy)
      ' Only matching rows are sorted, and they land in the set's PackSize table in that sorted
      ' order.
      strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dsTemp As New clsRalbetoDsPackSize
          sdaAdapter.Fill(dsTemp, "PackSize")
          Return dsTemp
        End Using 'sdaAdapter
      End Using   'scCommand

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataSet: " &
        "Error retrieving data from table ""PackSize"": " &
        Ex.Message, Ex)
    End Try

  End Function 'GetDataSetSort


  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataSetLike( _
              ByVal scConnection As SqlConnection, _
              ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPackSize
  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------

    Try
      ' This is the DataSet form of the LIKE read. The String test decides between LIKE and = one
      ' parameter at a time, so each condition can differ.
      Dim scParameter As System.Data.SqlClient.SqlParameter
      Dim lstFields As New Collections.Generic.List(Of String)

      ' Build SQL Select statement
      Dim strSQL As String =
        "SELECT " &
                   "[PackSizeID]" & ", " &
                   "[PackSizeDescription]" & ", " &
                   "[PackSizeEnabled]" &
          " FROM [PackSize]"

      ' Build WHERE Clause
      For Each scParameter In aspParams
        If scParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException(
          "Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
        ' A String value always produces LIKE, even without wildcards. For a search that finds a
        ' fragment anywhere in the column, the caller passes a value such as "%500%".
        If TypeOf scParameter.Value Is String Then
          lstFields.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
        Else
          lstFields.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
        End If
      Next
      If lstFields.Count > 0 Then
        strSQL = strSQL & " WHERE " & Join(lstFields.ToArray, " AND ")
      End If

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        ' Binding the pattern as a parameter means quote characters in the search text are never
        ' treated as SQL syntax.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dsTemp As New clsRalbetoDsPackSize
          sdaAdapter.Fill(dsTemp, "PackSize")
          Return dsTemp
        End Using 'sdaAdapter
      End Using   'scCommand

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataSet: " &
        "Error retrieving data from table ""PackSize"": " &
        Ex.Message, Ex)
    End Try

  End Function 'GetDataSetLike


  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataSetLikeSort( _
              ByVal strOrderBy As String, _
              ByVal scConnection As SqlConnection, _
              ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPackSize
  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------

    Try
      ' This combines the LIKE filter with the caller's ordering and delivers the result in the
      ' DataSet under the table name PackSize.
      Dim scParameter As System.Data.SqlClient.SqlParameter
      Dim lstFields As New Collections.Generic.List(Of String)

      ' Build SQL Select statement
      Dim strSQL As String =
        "SELECT " &
                   "[PackSizeID]" & ", " &
                   "[PackSizeDescription]" & ", " &
                   "[PackSizeEnabled]" &
          " FROM [PackSize]"

      ' Build WHERE Clause
      For Each scParameter In aspParams
        If scParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException(
          "Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
        If TypeOf scParameter.Value Is String Then
          lstFields.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
        Else
          lstFields.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
        End If
      Next
      If lstFields.Count > 0 Then
        strSQL = strSQL & " WHERE " & Join(lstFields.ToArray, " AND ")
      End If
      ' The ORDER BY text is appended last, after the WHERE clause that the LIKE loop finished.
      CheckOrderBy(strOrderBy)
      strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dsTemp As New clsRalbetoDsPackSize
          sdaAdapter.Fill(dsTemp, "PackSize")
          Return dsTemp
        End Using 'sdaAdapter
      End Using   'scCommand

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataSet: " &
        "Error retrieving data from table ""PackSize"": " &
        Ex.Message, Ex)
    End Try

  End Function 'GetDataSetLikeSort


  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataSet _
          (ByVal scConnection As SqlConnection, _
            ByVal intPackSizeID As Integer) As clsRalbetoDsPackSize
  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------

    Try
      ' This DataSet lookup by PackSizeID sends the same SQL and parameter as the DataTable
      ' overload that takes intPackSizeID.
      Dim strSQL As String =
        "SELECT " &
                   "[PackSizeID]" & ", " &
                   "[PackSizeDescription]" & ", " &
                   "[PackSizeEnabled]" &
          " FROM [PackSize]" &
         " WHERE " & "[PackSizeID]" & " = @PackSizeID"

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dsTemp As New clsRalbetoDsPackSize
          ' A missing ID fills no rows, so the caller should check the row count of the set's
          ' PackSize table rather than expect Nothing.
          sdaAdapter.Fill(dsTemp, "PackSize")
          Return dsTemp
        End Using 'sdaAdapter
      End Using   'scCommand

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataSet: " &
        "Error retrieving data from table ""PackSize"": " &
        Ex.Message, Ex)
    End Try

  End Function 'GetDataSet


  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataSetSort _
          (ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal intPackSizeID As Integer) As clsRalbetoDsPackSize
  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------

    Try
      ' The ID filter comes first and the ordering second, and CheckOrderBy again runs before the
      ' SQL string is built.
      CheckOrderBy(strOrderBy)
      Dim strSQL As String =
        "SELECT " &
                   "[PackSizeID]" & ", " &
                   "[PackSizeDescription]" & ", " &
                   "[PackSizeEnabled]" &
          " FROM [PackSize]" &
         " WHERE " & "[PackSizeID]" & " = @PackSizeID" &
          " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dsTemp As New clsRalbetoDsPackSize
          sdaAdapter.Fill(dsTemp, "PackSize")
          Return dsTemp
        End Using 'sdaAdapter
      End Using   'scCommand

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataSet: " &
        "Error retrieving data from table ""PackSize"": " &
        Ex.Message, Ex)
    End Try

  End Function 'GetDataSetSort


#End Region 'GetDataSet

#Region "GetRecord"


  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------
  Friend Shared Function GetRecord _
          (ByVal scConnection As SqlConnection, _
            ByVal intPackSizeID As Integer) As clsRalbetoDsPackSize
  '-----------------------------------------------------------------------------------------------------------------------------------------------------------------

    Try
      ' The query, parameter and fill are the same as in GetDataSet with an ID. An ID with no
      ' match returns a set with no PackSize rows.
      Dim strSQL As String =
        "SELECT " &
                   "[PackSizeID]" & ", " &
                   "[PackSizeDescription]" & ", " &
                   "[PackSizeEnabled]" &
          " FROM [PackSize]" &
         " WHERE " & "[PackSizeID]" & " = @PackSizeID"

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        ' The single key parameter is the only input placed into the command, and it is bound
        ' rather than concatenated into the SQL.
        scCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dsTemp As New clsRalbetoDsPackSize
          sdaAdapter.Fill(dsTemp, "PackSize")
          Return dsTemp
        End Using 'sdaAdapter
      End Using   'scCommand

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception
      ' The GetRecord prefix is what distinguishes a failure here, in error messages, from the
      ' identical GetDataSet overload.
      Throw New ApplicationException("clsRalbetoDbPackSize.GetRecord: " &
        "Error retrieving data from table ""PackSize"": " &
        Ex.Message, Ex)
    End Try

  End Function 'GetRecord


#End Region 'GetRecord

#End Region 'Methods

End Class 'clsRalbetoDbPackSize
