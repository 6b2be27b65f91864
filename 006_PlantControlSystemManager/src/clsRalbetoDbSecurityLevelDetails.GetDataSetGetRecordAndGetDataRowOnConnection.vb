' Reads rows of the SecurityLevelDetails table, always selecting the same three columns, and
' returns them either as a new typed dataset or as the first row of a typed table. Filters come in
' two forms: three typed key values that must all match exactly, or a ParamArray of SqlParameter
' objects whose names become column names, joined with AND. The Like variants compare
' string-valued parameters with LIKE and all other values with "=". The dataset and record methods
' open and close their own connection from modGlobals.Connection.RalbetoConnectionString, while
' the DataRow methods run on a connection the caller supplies. Every failure except a thread abort
' reaches the caller as an ApplicationException wrapping the original error.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

#Region " clsRalbetoDbSecurityLevelDetails "

Partial Friend NotInheritable Class clsRalbetoDbSecurityLevelDetails

#Region " Methods "

#Region " GetDataSet "

#Region " GetDataSet() "

  ''' <summary>Loads a new clsRalbetoDsSecurityLevelDetails with data of all the available table fields.</summary>
  Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSecurityLevelDetails
    Try
      ' Resolve parameters
      Dim strSQL As String
      ' Collects one "[Column] = @Column" condition per parameter, joined with AND into a single
      ' WHERE clause further down.
      Dim strWhereClauses As New List(Of String)

      ' The column list is fixed; only the WHERE clause varies with the parameters, so every call
      ' fills the same three columns.
      strSQL =
      "SELECT" &
      " [SecurityLevelID]," &
      " [SecurityLevelForm]," &
      " [SecurityLevelFieldsEnabled]" &
      " FROM [SecurityLevelDetails]"

      ' An empty ParamArray adds no conditions, so the statement has no WHERE clause and every row
      ' of the table is returned.
      For Each objParam As SqlParameter In aspParams
        ' The name doubles as the column name, so it must start with '@'; this
        ' ApplicationException is raised inside the Try and so reaches the caller wrapped in a
        ' second ApplicationException.
        If objParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
        End If
        ' Trim strips '@' from both ends of the name, so a parameter named "@SecurityLevelForm"
        ' yields "[SecurityLevelForm] = @SecurityLevelForm". The parameter name must therefore
        ' equal a column name of the table, or the server rejects the statement.
        strWhereClauses.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
      Next

      ' With "@SecurityLevelID" and "@SecurityLevelForm" the text ends in " WHERE
      ' [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm".
      If strWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")

      ' Execute SQL statement.
      Using clsConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' The method owns this connection for the whole call; it is opened here and released by
        ' the Using block even if the fill throws.
        clsConnection.Open()
        ' Load the DataTable
        Using clsCommand As New SqlCommand(strSQL, clsConnection)
          ' The timeout is in seconds. The caller's SqlParameter objects are then attached to this
          ' command as they are, so their values are sent to the server rather than written into
          ' the SQL text.
          clsCommand.CommandTimeout = 15
          ' Add parameters
          clsCommand.Parameters.AddRange(aspParams)
          Using clsDataAdapter As New SqlDataAdapter(clsCommand)
            ' A new dataset is created on each call, so nothing is shared between calls; Fill
            ' loads the rows into its table named "SecurityLevelDetails".
            GetDataSet = New clsRalbetoDsSecurityLevelDetails
            clsDataAdapter.Fill(GetDataSet, "SecurityLevelDetails")
          End Using ' clsDataAdapter
        End Using ' clsCommand
        ' Close runs only on success; when an exception is thrown, disposal at End Using closes
        ' the connection instead.
        clsConnection.Close()
      End Using ' clsConnection
    Catch ex As System.Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged so it is not hidden inside the ApplicationException
      ' wrapper below.
      Throw
    Catch ex As Exception
      ' All other errors, including the '@' check and database errors, are wrapped with the
      ' message prefixed and the original kept as InnerException.
      Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
    End Try
  End Function ' GetDataSet() As clsRalbetoDsSecurityLevelDetails

  ''' <summary>Loads a new clsRalbetoDsSecurityLevelDetails with data of all the available table fields.</summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSecurityLevelDetails
    ' Same filtering as the ParamArray GetDataSet, with a caller-supplied sort order appended
    ' after the WHERE clause.
    Try
      ' Resolve parameters
      Dim strSQL As String
      Dim strWhereClauses As New List(Of String)

      strSQL =
      "SELECT" &
      " [SecurityLevelID]," &
      " [SecurityLevelForm]," &
      " [SecurityLevelFieldsEnabled]" &
      " FROM [SecurityLevelDetails]"

      ' Each parameter must carry a leading '@' and becomes an exact-match condition, exactly as
      ' in GetDataSet.
      For Each objParam As SqlParameter In aspParams
        If objParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
        End If
        strWhereClauses.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
      Next

      If strWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")
      ' Only a list of column names, each with an optional ASC or DESC, passes, e.g.
      ' "[SecurityLevelForm] DESC, [SecurityLevelID]". A quote, semicolon, dash or parenthesis
      ' throws. The ArgumentException is raised inside the Try, so the caller receives it wrapped
      ' in ApplicationException.
      If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
        Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
      End If
      ' ORDER BY has to follow the WHERE clause in the statement, so it is appended only after the
      ' conditions are in place; the text added is whatever OrderByTerm returns for strOrderBy.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      ' Execute SQL statement.
      Using clsConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        clsConnection.Open()
        ' Load the DataTable
        Using clsCommand As New SqlCommand(strSQL, clsConnection)
          ' The sort clause is already fixed in strSQL before the command is built, so the
          ' parameters attached next affect only the WHERE conditions.
          clsCommand.CommandTimeout = 15
          ' Add parameters
          clsCommand.Parameters.AddRange(aspParams)
          Using clsDataAdapter As New SqlDataAdapter(clsCommand)
            GetDataSetSort = New clsRalbetoDsSecurityLevelDetails
            ' Rows arrive in the order set by the ORDER BY clause, and the typed table keeps that
            ' order.
            clsDataAdapter.Fill(GetDataSetSort, "SecurityLevelDetails")
          End Using ' clsDataAdapter
        End Using ' clsCommand
        clsConnection.Close()
      End Using ' clsConnection
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' Wrapping is the same as in GetDataSet, including the message prefix.
      Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
    End Try
  End Function ' GetDataSetSort() As clsRalbetoDsSecurityLevelDetails

#End Region ' GetDataSet() '

#Region " GetDataSetLike() "

  ''' <summary>Loads a new clsRalbetoDsSecurityLevelDetails with data of all the available table fields according to aspParams.</summary>
  Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSecurityLevelDetails
    Try
      ' Resolve parameters
      Dim strSQL As String
      Dim strWhereClauses As New List(Of String)

      strSQL =
      "SELECT" &
      " [SecurityLevelID]," &
      " [SecurityLevelForm]," &
      " [SecurityLevelFieldsEnabled]" &
      " FROM [SecurityLevelDetails]"

      ' Unlike GetDataSet, the comparison depends on the runtime type of each parameter's Value
      ' rather than on its SqlDbType.
      For Each clsParam As SqlParameter In aspParams
        If clsParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & clsParam.ParameterName)
        ElseIf TypeOf clsParam.Value Is String Then
          ' A String value gives a LIKE test, so "@SecurityLevelForm" with Value "frm%" matches
          ' every form name that starts with "frm"; a value without wildcards behaves like an
          ' exact match.
          strWhereClauses.Add("[" & clsParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & clsParam.ParameterName)
        Else
          ' Any non-string value, such as an Integer for "@SecurityLevelID", keeps the exact "="
          ' comparison.
          strWhereClauses.Add("[" & clsParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & clsParam.ParameterName)
        End If
      Next

      ' Mixed parameters combine with AND, e.g. "[SecurityLevelForm] LIKE @SecurityLevelForm AND
      ' [SecurityLevelID] = @SecurityLevelID".
      If strWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")

      ' Execute SQL statement.
      Using clsConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        clsConnection.Open()
        ' Load the DataTable
        Using clsCommand As New SqlCommand(strSQL, clsConnection)
          clsCommand.CommandTimeout = 15
          ' Add parameters
          clsCommand.Parameters.AddRange(aspParams)
          Using clsDataAdapter As New SqlDataAdapter(clsCommand)
            GetDataSetLike = New clsRalbetoDsSecurityLevelDetails
            ' The result is a new dataset holding every row that meets all the LIKE and "="
            ' conditions together.
            clsDataAdapter.Fill(GetDataSetLike, "SecurityLevelDetails")
          End Using ' clsDataAdapter
        End Using ' clsCommand
        clsConnection.Close()
      End Using ' clsConnection
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
    End Try
  End Function ' GetDataSetLike As clsRalbetoDsSecurityLevelDetails

  ''' <summary>Loads a new clsRalbetoDsSecurityLevelDetails with data of all the available table fields according to aspParams.</summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSecurityLevelDetails
    Try
      ' Resolve parameters
      Dim strSQL As String
      Dim strWhereClauses As New List(Of String)

      strSQL =
      "SELECT" &
      " [SecurityLevelID]," &
      " [SecurityLevelForm]," &
      " [SecurityLevelFieldsEnabled]" &
      " FROM [SecurityLevelDetails]"

      ' Same LIKE-or-equals choice per parameter as GetDataSetLike.
      For Each clsParam As SqlParameter In aspParams
        If clsParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & clsParam.ParameterName)
        ElseIf TypeOf clsParam.Value Is String Then
          strWhereClauses.Add("[" & clsParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & clsParam.ParameterName)
        Else
          strWhereClauses.Add("[" & clsParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & clsParam.ParameterName)
        End If
      Next

      If strWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")
      ' Same check as GetDataSetSort. The check runs after the WHERE clause is built
      ' but before anything is sent to the server.
      If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
        Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
      End If
      ' The sort clause goes after the LIKE conditions; the parameters attached below affect only
      ' the WHERE part, never the ORDER BY.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      ' Execute SQL statement.
      Using clsConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        clsConnection.Open()
        ' Load the DataTable
        Using clsCommand As New SqlCommand(strSQL, clsConnection)
          clsCommand.CommandTimeout = 15
          ' Add parameters
          clsCommand.Parameters.AddRange(aspParams)
          Using clsDataAdapter As New SqlDataAdapter(clsCommand)
            GetDataSetLikeSort = New clsRalbetoDsSecurityLevelDetails
            ' Rows come back in the requested order inside a new dataset, with the same fill as
            ' the other dataset methods.
            clsDataAdapter.Fill(GetDataSetLikeSort, "SecurityLevelDetails")
          End Using ' clsDataAdapter
        End Using ' clsCommand
        clsConnection.Close()
      End Using ' clsConnection
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
    End Try
  End Function ' GetDataSetLikeSort As clsRalbetoDsSecurityLevelDetails

#End Region ' GetDataSetLike() '

#Region " GetDataSetByKeys() "

  ''' <summary>Loads a new clsRalbetoDsSecurityLevelDetails that matches the criteria.</summary>
  Friend Shared Function GetDataSet(ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String) As clsRalbetoDsSecurityLevelDetails
    ' Overload chosen when the three key values are passed directly; all three must match, so at
    ' most the rows carrying that exact combination are returned.
    Try
      Dim strSQL As String = ""
      ' The WHERE clause is fixed here, so no name checks are needed; the values travel only as
      ' parameters.
      strSQL =
      "SELECT" &
      " [SecurityLevelID]," &
      " [SecurityLevelForm]," &
      " [SecurityLevelFieldsEnabled]" &
      " FROM [SecurityLevelDetails]" &
      " WHERE" &
      " [SecurityLevelID] = @SecurityLevelID AND" &
      " [SecurityLevelForm] = @SecurityLevelForm AND" &
      " [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"
      ' Execute SQL statement.
      Using clsConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        clsConnection.Open()
        ' Load the DataTable
        Using clsCommand As New SqlCommand(strSQL, clsConnection)
          clsCommand.CommandTimeout = 15
          ' AddWithValue infers the SQL type from the .NET value, an integer type for the Integer
          ' and a string type for the two Strings.
          clsCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
          ' If a String argument is Nothing, the parameter has no value, SqlClient rejects the
          ' command at execution, and the caller receives the wrapped error.
          clsCommand.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
          clsCommand.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)
          Using clsDataAdapter As New SqlDataAdapter(clsCommand)
            GetDataSet = New clsRalbetoDsSecurityLevelDetails
            ' An empty table, not Nothing, is returned when no row matches.
            clsDataAdapter.Fill(GetDataSet, "SecurityLevelDetails")
          End Using ' clsDataAdapter
        End Using ' clsCommand
        clsConnection.Close()
      End Using ' clsConnection
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
    End Try
  End Function ' GetDataSet() As clsRalbetoDsSecurityLevelDetails

  ''' <summary>Loads a new clsRalbetoDsSecurityLevelDetails that matches the criteria.</summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String) As clsRalbetoDsSecurityLevelDetails
    ' The sort text is checked before any SQL is built or any connection opened, so an invalid
    ' value fails fast without touching the database.
    Try
      ' Checked before the SQL text is built, with the same check as GetDataSetSort.
      If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
        Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
      End If
      Dim strSQL As String = ""
      ' The three fixed key conditions are followed by the ORDER BY term in one statement.
      strSQL =
      "SELECT" &
      " [SecurityLevelID]," &
      " [SecurityLevelForm]," &
      " [SecurityLevelFieldsEnabled]" &
      " FROM [SecurityLevelDetails]" &
      " WHERE" &
      " [SecurityLevelID] = @SecurityLevelID AND" &
      " [SecurityLevelForm] = @SecurityLevelForm AND" &
      " [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled" &
      " ORDER BY " & OrderByTerm(strOrderBy)
      ' Execute SQL statement.
      Using clsConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        clsConnection.Open()
        ' Load the DataTable
        Using clsCommand As New SqlCommand(strSQL, clsConnection)
          clsCommand.CommandTimeout = 15
          clsCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
          clsCommand.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
          clsCommand.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)
          Using clsDataAdapter As New SqlDataAdapter(clsCommand)
            GetDataSetSort = New clsRalbetoDsSecurityLevelDetails
            ' The fill is the same as in the key overload of GetDataSet; only the row order
            ' differs.
            clsDataAdapter.Fill(GetDataSetSort, "SecurityLevelDetails")
          End Using ' clsDataAdapter
        End Using ' clsCommand
        clsConnection.Close()
      End Using ' clsConnection
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataSet: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
    End Try
  End Function ' GetDataSetSort() As clsRalbetoDsSecurityLevelDetails

#End Region ' GetDataSetByKeys() '

#End Region ' GetDataSet() '

#Region " GetRecord() "

#Region " GetRecord() "

  ''' <summary>Loads a new clsRalbetoDsSecurityLevelDetails that matches the criteria.</summary>
  Friend Shared Function GetRecord(ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String) As clsRalbetoDsSecurityLevelDetails
    ' Runs the same statement as the key overload of GetDataSet and returns a whole dataset, not a
    ' single row; with no match the table is empty.
    Try
      Dim strSQL As String = ""
      strSQL =
      "SELECT" &
      " [SecurityLevelID]," &
      " [SecurityLevelForm]," &
      " [SecurityLevelFieldsEnabled]" &
      " FROM [SecurityLevelDetails]" &
      " WHERE" &
      " [SecurityLevelID] = @SecurityLevelID AND" &
      " [SecurityLevelForm] = @SecurityLevelForm AND" &
      " [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"
      ' Execute SQL statement.
      Using clsConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        clsConnection.Open()
        ' Load the DataTable
        Using clsCommand As New SqlCommand(strSQL, clsConnection)
          clsCommand.CommandTimeout = 15
          clsCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
          clsCommand.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
          clsCommand.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)
          Using clsDataAdapter As New SqlDataAdapter(clsCommand)
            GetRecord = New clsRalbetoDsSecurityLevelDetails
            clsDataAdapter.Fill(GetRecord, "SecurityLevelDetails")
          End Using ' clsDataAdapter
        End Using ' clsCommand
        clsConnection.Close()
      End Using ' clsConnection
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The message prefix names GetRecord, so failures from this method can be told apart from
      ' GetDataSet in logs.
      Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetRecord: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
    End Try
  End Function ' GetRecord() As clsRalbetoDsSecurityLevelDetails

#End Region ' GetRecord() '

#Region " GetRecord(ParamArray aspParams() As SqlParameter) "

  ''' <summary>Loads a new clsRalbetoDsSecurityLevelDetails with data of all the available table fields according to aspParams.</summary>
  Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSecurityLevelDetails
    ' The SQL text is built exactly as in the ParamArray GetDataSet, so the result is every
    ' matching row, with no limit to one.
    Try
      ' Resolve parameters
      Dim strSQL As String
      Dim strWhereClauses As New List(Of String)

      strSQL =
      "SELECT" &
      " [SecurityLevelID]," &
      " [SecurityLevelForm]," &
      " [SecurityLevelFieldsEnabled]" &
      " FROM [SecurityLevelDetails]"

      For Each clsParam As SqlParameter In aspParams
        If clsParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & clsParam.ParameterName)
        End If
        strWhereClauses.Add("[" & clsParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & clsParam.ParameterName)
      Next

      ' No parameters means no WHERE clause, so the whole table is loaded despite the method name.
      If strWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")

      ' Execute SQL statement.
      Using clsConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        clsConnection.Open()
        ' Load the DataTable
        Using clsCommand As New SqlCommand(strSQL, clsConnection)
          clsCommand.CommandTimeout = 15
          ' Add parameters
          clsCommand.Parameters.AddRange(aspParams)
          Using clsDataAdapter As New SqlDataAdapter(clsCommand)
            GetRecord = New clsRalbetoDsSecurityLevelDetails
            clsDataAdapter.Fill(GetRecord, "SecurityLevelDetails")
          End Using ' clsDataAdapter
        End Using ' clsCommand
        clsConnection.Close()
      End Using ' clsConnection
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetRecord: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
    End Try
  End Function ' GetRecord() As clsRalbetoDsSecurityLevelDetails

#End Region ' GetRecord(ParamArray aspParams() As SqlParameter) '

#Region " GetRecordLike(ParamArray aspParams() As SqlParameter) "

  ''' <summary>Loads a new clsRalbetoDsSecurityLevelDetails with data of all the available table fields according to aspParams.</summary>
  Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSecurityLevelDetails
    ' Same per-parameter choice as GetDataSetLike: LIKE for String values, "=" for everything
    ' else.
    Try
      ' Resolve parameters
      Dim strSQL As String
      Dim strWhereClauses As New List(Of String)

      strSQL =
      "SELECT" &
      " [SecurityLevelID]," &
      " [SecurityLevelForm]," &
      " [SecurityLevelFieldsEnabled]" &
      " FROM [SecurityLevelDetails]"

      For Each clsParam As SqlParameter In aspParams
        If clsParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & clsParam.ParameterName)
        ElseIf TypeOf clsParam.Value Is String Then
          strWhereClauses.Add("[" & clsParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & clsParam.ParameterName)
        Else
          strWhereClauses.Add("[" & clsParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & clsParam.ParameterName)
        End If
      Next

      ' The conditions are joined with AND, so a row must satisfy every parameter to be returned.
      If strWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")

      ' Execute SQL statement.
      Using clsConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        clsConnection.Open()
        ' Load the DataTable
        Using clsCommand As New SqlCommand(strSQL, clsConnection)
          clsCommand.CommandTimeout = 15
          ' Add parameters
          clsCommand.Parameters.AddRange(aspParams)
          Using clsDataAdapter As New SqlDataAdapter(clsCommand)
            GetRecordLike = New clsRalbetoDsSecurityLevelDetails
            clsDataAdapter.Fill(GetRecordLike, "SecurityLevelDetails")
          End Using ' clsDataAdapter
        End Using ' clsCommand
        clsConnection.Close()
      End Using ' clsConnection
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetRecord: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
    End Try
  End Function ' GetRecordLike() As clsRalbetoDsSecurityLevelDetails

#End Region ' GetRecordLike(ParamArray aspParams() As SqlParameter) '

#End Region ' GetRecord() '

#Region " GetDataRow() "

#Region " GetDataRow(SqlConnection scConnection) "

  ''' <summary>Loads a new clsRalbetoDbSecurityLevelDetails with data of the first available table row.</summary>
  ''' <param name="scConnection">The database connection for the SqlClient to use.</param>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrSecurityLevelDetails
    ' Nothing is the result whenever the query returns no rows.
    GetDataRow = Nothing

    Try
      Dim strSQL As String = ""

      strSQL =
      "SELECT" &
      " [SecurityLevelID]," &
      " [SecurityLevelForm]," &
      " [SecurityLevelFieldsEnabled]" &
      " FROM [SecurityLevelDetails]"

      ' Runs on the caller's connection and never opens or closes it itself; SqlDataAdapter.Fill
      ' opens a closed connection for the fill and returns it to its previous state.
      Using clsCommand As New SqlCommand(strSQL, scConnection)
        clsCommand.CommandTimeout = 15
        Using clsDataAdapter As New SqlDataAdapter(clsCommand)
          ' A typed table receives the rows so the returned row can be typed as
          ' clsRalbetoDrSecurityLevelDetails.
          Using clsTable As New clsRalbetoDtSecurityLevelDetails
            clsDataAdapter.Fill(clsTable)
            ' Only the first row is returned; with no WHERE or ORDER BY, which row comes first
            ' depends on the order the server returns them in.
            If clsTable.Rows.Count > 0 Then GetDataRow = clsTable.Rows(0)
          End Using ' clsTable
        End Using ' clsDataAdapter
      End Using ' clsCommand
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataRow: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
    End Try
  End Function ' GetDataRow() As clsRalbetoDrSecurityLevelDetails

#End Region ' GetDataRow(SqlConnection scConnection) '

#Region " GetDataRow(SqlConnection scConnection, ParamArray aspParams() As SqlParameter) "

  ''' <summary>Loads a new clsRalbetoDbSecurityLevelDetails with data of the first available table row.</summary>
  ''' <param name="scConnection">The database connection for the SqlClient to use.</param>
  ''' <param name="aspParams">The SQL parameters to filter the data row.</param>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSecurityLevelDetails
    ' Nothing remains the result when no row matches the parameters.
    GetDataRow = Nothing

    Try
      ' Resolve parameters
      Dim strSQL As String
      Dim strWhereClauses As New List(Of String)

      strSQL =
      "SELECT" &
      " [SecurityLevelID]," &
      " [SecurityLevelForm]," &
      " [SecurityLevelFieldsEnabled]" &
      " FROM [SecurityLevelDetails]"

      ' Parameter names are checked and turned into "[Column] = @Column" conditions as in the
      ' ParamArray GetDataSet.
      For Each clsParam As SqlParameter In aspParams
        If clsParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & clsParam.ParameterName)
        End If
        strWhereClauses.Add("[" & clsParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & clsParam.ParameterName)
      Next

      If strWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")

      ' Load the DataRow
      Using clsCommand As New SqlCommand(strSQL, scConnection)
        ' The same timeout applies, but the connection here belongs to the caller.
        clsCommand.CommandTimeout = 15
        ' Add parameters
        clsCommand.Parameters.AddRange(aspParams)
        Using clsDataAdapter As New SqlDataAdapter(clsCommand)
          Using clsTable As New clsRalbetoDtSecurityLevelDetails
            clsDataAdapter.Fill(clsTable)
            ' Rows beyond the first are discarded, so parameters that match several rows still
            ' give a single row.
            If clsTable.Rows.Count > 0 Then GetDataRow = clsTable.Rows(0)
          End Using ' clsTable
        End Using ' clsDataAdapter
      End Using ' clsCommand
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataRow: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
    End Try
  End Function ' GetDataRow() As clsRalbetoDrSecurityLevelDetails

#End Region ' GetDataRow(SqlConnection scConnection, ParamArray aspParams() As SqlParameter) '

#Region " GetDataRowLike(SqlConnection scConnection, ParamArray aspParams() As SqlParameter) "

  ''' <summary>
  ''' DataRow counterpart of GetDataSetLike: it runs on the caller's connection and returns the
  ''' first matching row, or Nothing.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSecurityLevelDetails
    GetDataRowLike = Nothing

    Try
      ' Resolve parameters
      Dim strSQL As String
      Dim strWhereClauses As New List(Of String)

      strSQL =
      "SELECT" &
      " [SecurityLevelID]," &
      " [SecurityLevelForm]," &
      " [SecurityLevelFieldsEnabled]" &
      " FROM [SecurityLevelDetails]"

      ' String values are compared with LIKE, e.g. "@SecurityLevelForm" with "frm%", and all other
      ' values with "=".
      For Each clsParam As SqlParameter In aspParams
        If clsParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & clsParam.ParameterName)
        ElseIf TypeOf clsParam.Value Is String Then
          strWhereClauses.Add("[" & clsParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & clsParam.ParameterName)
        Else
          strWhereClauses.Add("[" & clsParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & clsParam.ParameterName)
        End If
      Next

      If strWhereClauses.Count > 0 Then strSQL &= " WHERE " & Join(strWhereClauses.ToArray, " AND ")

      ' Load the DataRow
      Using clsCommand As New SqlCommand(strSQL, scConnection)
        clsCommand.CommandTimeout = 15
        ' Add parameters
        clsCommand.Parameters.AddRange(aspParams)
        Using clsDataAdapter As New SqlDataAdapter(clsCommand)
          Using clsTable As New clsRalbetoDtSecurityLevelDetails
            clsDataAdapter.Fill(clsTable)
            ' Because LIKE can match many rows, the returned row is only whichever one the server
            ' returns first.
            If clsTable.Rows.Count > 0 Then GetDataRowLike = clsTable.Rows(0)
          End Using ' clsTable
        End Using ' clsDataAdapter
      End Using ' clsCommand
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The error message names GetDataRow rather than GetDataRowLike.
      Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataRow: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
    End Try
  End Function ' GetDataRowLike() As clsRalbetoDrSecurityLevelDetails

#End Region ' GetDataRowLike(SqlConnection scConnection, ParamArray aspParams() As SqlParameter) '

#Region " GetDataRow(SqlConnection scConnection, ...Key fields...) "

  ''' <summary>Loads a new clsRalbetoDbSecurityLevelDetails that matches the criteria.</summary>
  ''' <param name="scConnection">The database connection for the SqlClient to use.</param>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String) As clsRalbetoDrSecurityLevelDetails
    ' Nothing is returned when no row has all three key values.
    GetDataRow = Nothing

    Try
      Dim strSQL As String = ""

      strSQL =
      "SELECT" &
      " [SecurityLevelID]," &
      " [SecurityLevelForm]," &
      " [SecurityLevelFieldsEnabled]" &
      " FROM [SecurityLevelDetails]" &
      " WHERE" &
      " [SecurityLevelID] = @SecurityLevelID AND" &
      " [SecurityLevelForm] = @SecurityLevelForm AND" &
      " [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"

      ' The caller's connection is used as it is, and the fill follows the other DataRow
      ' overloads.
      Using clsCommand As New SqlCommand(strSQL, scConnection)
        clsCommand.CommandTimeout = 15
        ' Values are bound as parameters, with types inferred as in the key overload of
        ' GetDataSet; a Nothing string makes execution fail.
        clsCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
        clsCommand.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
        clsCommand.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)
        Using clsDataAdapter As New SqlDataAdapter(clsCommand)
          Using clsTable As New clsRalbetoDtSecurityLevelDetails
            clsDataAdapter.Fill(clsTable)
            ' All three keys are compared with "=", so the first row is the only one unless the
            ' table holds duplicate key combinations.
            If clsTable.Rows.Count > 0 Then GetDataRow = clsTable.Rows(0)
          End Using ' clsTable
        End Using ' clsDataAdapter
      End Using ' clsCommand

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' Errors are wrapped with the GetDataRow prefix, and a thread abort is rethrown unchanged
      ' just above.
      Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.GetDataRow: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)
    End Try
  End Function ' GetDataRow() As clsRalbetoDrSecurityLevelDetails

#End Region ' GetDataRow(SqlConnection scConnection, ...Key fields...) '

#End Region ' GetDataRow() '

#End Region ' Methods '

End Class ' clsRalbetoDbSecurityLevelDetails
#End Region ' clsRalbetoDbSecurityLevelDetails '
