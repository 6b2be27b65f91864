Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbGroup

  ''' <summary>
  ''' Checks that a sort expression holds only column names, spaces, commas, dots and brackets.
  ''' </summary>
  ''' <param name="strOrderBy">One or more column names delimited by commas.</param>
  ''' <returns>The unchanged sort expression.</returns>
  Private Shared Function ValidOrderBy(ByVal strOrderBy As String) As String
    ' Nothing leaves the rows unsorted. Column names, each with an optional ASC or DESC, are
    ' allowed, so "GroupName DESC, [GroupID]" passes, while quotes, semicolons, dashes and
    ' parentheses are rejected.
    If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
      ' Callers build their SQL inside a Try before opening a connection. This is raised before
      ' any connection is opened and reaches the caller wrapped in that method's
      ' ApplicationException.
      Throw New ApplicationException("Invalid sort order: " & strOrderBy)
    End If
    Return OrderByTerm(strOrderBy)
  End Function

  ''' <summary>
  ''' Update data for specified row.
  ''' </summary>
  ''' <param name="scConnection">SQL Connection</param>
  ''' <param name="stTransaction">SQL Transaction</param>
  ''' <param name="drRow"></param>
  ''' <remarks>
  ''' Update all fields.
  ''' </remarks>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDbGroup.clsRalbetoDrGroup)
    Try
      Dim strSql As String
      strSql = _
       "UPDATE [Group] SET " & _
       "[GroupName] = @GroupName, " & _
       "[GroupActive] = @GroupActive " & _
       "WHERE [GroupID] = @GroupID"
      ' The caller owns scConnection and stTransaction. The connection must already be open and
      ' the transaction must belong to it; neither is committed nor closed here.
      Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
        ' The timeout is in seconds. A statement still running after 15 s fails with a
        ' SqlException, which the catch below wraps.
        cmSql.CommandTimeout = 15
        ' All three values come from the row, so its GroupID selects the record and its other two
        ' columns overwrite the stored ones.
        cmSql.Parameters.Add("@GroupID", SqlDbType.Int).Value = drRow(FieldNameGroupID)
        cmSql.Parameters.Add("@GroupName", SqlDbType.VarChar).Value = drRow(FieldNameGroupName)
        cmSql.Parameters.Add("@GroupActive", SqlDbType.Bit).Value = drRow(FieldNameGroupActive)
        ' The number of affected rows is not checked, so a GroupID that matches no row is not
        ' reported.
        cmSql.ExecuteNonQuery()
      End Using
    Catch OriginalException As System.Threading.ThreadAbortException
      ' Rethrown as is, so a thread abort reaches the caller as ThreadAbortException rather than
      ' wrapped in ApplicationException.
      Throw
    Catch OriginalException As System.Exception
      ' Every failure other than a thread abort is wrapped with the method and table name, and the
      ' original is kept as InnerException.
      Throw New System.ApplicationException("clsRalbetoDbGroup.Update: Error updating record in table ""Group"": " & OriginalException.Message, OriginalException)
    End Try
  End Sub

  ''' <summary>
  ''' Update data for selected columns for specified row.
  ''' </summary>
  ''' <param name="scConnection">SQL Connection</param>
  ''' <param name="stTransaction">SQL Transaction</param>
  ''' <param name="intGroupID">Identifies the row to be updated.</param>
  ''' <param name="aspParams">One or more parameters.</param>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intGroupID As Integer, ParamArray aspParams() As SqlParameter)
    Dim strSql As String
    Dim strcolumnList As New List(Of String)
    Try
      For Each parameter As SqlParameter In aspParams
        If Not parameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
        ' The column name is the parameter name without its leading '@', so every parameter name
        ' must be an existing column of [Group]. For example, "@GroupName" becomes "[GroupName] =
        ' @GroupName".
        strcolumnList.Add("[" & parameter.ParameterName.TrimStart("@"c) & "] = " & parameter.ParameterName)
      Next
      ' The SET list has one entry per caller parameter, in the order given. With "@GroupName" and
      ' "@GroupActive" it reads "UPDATE [Group] SET [GroupName] = @GroupName, [GroupActive] =
      ' @GroupActive WHERE [GroupID] = @GroupID". With no parameters the SET list is empty and the
      ' server rejects the statement.
      strSql = "UPDATE [Group] SET " & String.Join(", ", strcolumnList.ToArray()) & " WHERE [GroupID] = @GroupID"
      Using cmSql As New SqlCommand(strSql, scConnection, stTransaction)
        cmSql.CommandTimeout = 15
        cmSql.Parameters.Add("@GroupID", SqlDbType.Int).Value = intGroupID
        ' The caller's parameters are attached after @GroupID, so none of them may be named
        ' @GroupID, or that name would be sent twice. A SqlParameter already held by another
        ' command's collection is rejected here.
        cmSql.Parameters.AddRange(aspParams)
        cmSql.ExecuteNonQuery()
      End Using
    Catch OriginalException As System.Threading.ThreadAbortException
      Throw
    Catch OriginalException As System.Exception
      ' This also catches the ApplicationException thrown for a name without '@', which therefore
      ' reaches the caller wrapped a second time.
      Throw New System.ApplicationException("clsRalbetoDbGroup.Update: Error updating record in table ""Group"": " & OriginalException.Message, OriginalException)
    End Try
  End Sub

#Region " GetDataRow Overloads "

  ''' <summary>
  ''' Retrieves data for the first row in the table.
  ''' </summary>
  ''' <returns>Data row.</returns>
  Friend Shared Function GetDataRow() As clsRalbetoDbGroup.clsRalbetoDrGroup
    GetDataRow = Nothing
    Try
      Dim strSql As String
      strSql = "" _
       & "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
      ' Each read opens and closes its own connection and uses no transaction, unlike Update,
      ' which runs on the caller's.
      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        cnConnection.Open()
        Using cmSql As New SqlCommand(strSql, cnConnection)
          cmSql.CommandTimeout = 15
          Using adpTable As New SqlDataAdapter(cmSql)
            Using dtTable As New clsRalbetoDbGroup.clsRalbetoDtGroup
              adpTable.Fill(dtTable)
              ' The query has no ORDER BY, so which row comes first is up to the server. The cast
              ' relies on clsRalbetoDtGroup creating its rows as clsRalbetoDrGroup. Returns Nothing when
              ' the table is empty.
              If dtTable.Rows.Count > 0 Then GetDataRow = DirectCast(dtTable.Rows(0), clsRalbetoDbGroup.clsRalbetoDrGroup)
            End Using
          End Using
        End Using
        ' This line is skipped when an exception is thrown; leaving the Using block still closes
        ' the connection in that case.
        cnConnection.Close()
      End Using
    Catch OriginalException As System.Threading.ThreadAbortException
      Throw
    Catch OriginalException As System.Exception
      Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataRow: Error retrieving data from table ""Group"": " & OriginalException.Message, OriginalException)
    End Try
  End Function

  ''' <summary>
  ''' Queries for the first row matching the specified parameters.
  ''' </summary>
  ''' <param name="aspParams">One or more parameters appearing in the WHERE clause. Columns not appearing in this list are ignored for the purpose of querying a record.</param>
  ''' <returns>First data row matching the specified parameters.</returns>
  Friend Shared Function GetDataRow(ParamArray aspParams() As SqlParameter) As clsRalbetoDbGroup.clsRalbetoDrGroup
    ' An empty parameter array adds no WHERE clause and gives the same result as the parameterless
    ' overload.
    GetDataRow = Nothing
    Try
      Dim strSql As String
      Dim prmSql As SqlParameter
      Dim strWhereClauses As New List(Of String)
      strSql = "" _
       & "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
      For Each prmSql In aspParams
        ' A name without '@' is rejected before any connection is opened.
        If Not prmSql.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmSql.ParameterName)
        Else
          strWhereClauses.Add("[" & prmSql.ParameterName.Trim("@"c) & "] = " & prmSql.ParameterName)
        End If
      Next
      If strWhereClauses.Count > 0 Then
        ' Each parameter adds one condition and all of them must hold. "@GroupName" and
        ' "@GroupActive" give " WHERE [GroupName] = @GroupName AND [GroupActive] = @GroupActive".
        ' A DBNull value compared with = matches no rows under ANSI null handling.
        strSql &= " WHERE " & Join(strWhereClauses.ToArray(), " AND ")
      End If
      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        cnConnection.Open()
        Using cmSql As New SqlCommand(strSql, cnConnection)
          cmSql.CommandTimeout = 15
          cmSql.Parameters.AddRange(aspParams)
          Using adpTable As New SqlDataAdapter(cmSql)
            Using dtTable As New clsRalbetoDbGroup.clsRalbetoDtGroup
              adpTable.Fill(dtTable)
              ' Returns Nothing when nothing matches. With several matches the one returned is not
              ' defined, because the query has no ORDER BY.
              If dtTable.Rows.Count > 0 Then GetDataRow = DirectCast(dtTable.Rows(0), clsRalbetoDbGroup.clsRalbetoDrGroup)
            End Using
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch OriginalException As System.Threading.ThreadAbortException
      Throw
    Catch OriginalException As System.Exception
      Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataRow: Error retrieving data from table ""Group"": " & OriginalException.Message, OriginalException)
    End Try
  End Function

  ''' <summary>
  ''' Queries for the first row matching the specified parameters.
  ''' </summary>
  ''' <param name="aspParams">One or more parameters appearing in the WHERE clause. Columns not appearing in this list are ignored for the purpose of querying a record.</param>
  ''' <returns>First data row matching the specified parameters.</returns>
  Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlParameter) As clsRalbetoDbGroup.clsRalbetoDrGroup
    ' This works like GetDataRow with parameters, except that String values are matched with LIKE.
    GetDataRowLike = Nothing
    Try
      Dim strSql As String
      Dim prmSql As SqlParameter
      Dim strWhereClauses As New List(Of String)
      strSql = "" _
       & "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
      For Each prmSql In aspParams
        If Not prmSql.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmSql.ParameterName)
        Else
          ' Only a String value gets LIKE. DBNull, numeric and Boolean values keep an exact
          ' comparison, so a pattern must be passed as a String.
          If TypeOf prmSql.Value Is String Then
            ' No wildcards are added, so the caller supplies them, e.g. "Shift%" for names
            ' starting with "Shift". A String without wildcards behaves much like an exact match.
            strWhereClauses.Add("[" & prmSql.ParameterName.Trim("@"c) & "] LIKE " & prmSql.ParameterName)
          Else
            strWhereClauses.Add("[" & prmSql.ParameterName.Trim("@"c) & "] = " & prmSql.ParameterName)
          End If
        End If
      Next
      If strWhereClauses.Count > 0 Then
        strSql &= " WHERE " & Join(strWhereClauses.ToArray(), " AND ")
      End If
      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        cnConnection.Open()
        Using cmSql As New SqlCommand(strSql, cnConnection)
          cmSql.CommandTimeout = 15
          cmSql.Parameters.AddRange(aspParams)
          Using adpTable As New SqlDataAdapter(cmSql)
            Using dtTable As New clsRalbetoDbGroup.clsRalbetoDtGroup
              adpTable.Fill(dtTable)
              If dtTable.Rows.Count > 0 Then GetDataRowLike = DirectCast(dtTable.Rows(0), clsRalbetoDbGroup.clsRalbetoDrGroup)
            End Using
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch OriginalException As System.Threading.ThreadAbortException
      Throw
    Catch OriginalException As System.Exception
      Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataRow: Error retrieving data from table ""Group"": " & OriginalException.Message, OriginalException)
    End Try
  End Function

  ''' <summary>
  ''' Queries for a row for the table's primary key.
  ''' </summary>
  ''' <param name="intGroupID">Primary key column.</param>
  ''' <returns>First data row matching the primary key.</returns>
  Friend Shared Function GetDataRow(ByVal intGroupID As Integer) As clsRalbetoDbGroup.clsRalbetoDrGroup
    GetDataRow = Nothing
    Try
      Dim strSql As String
      strSql = "" _
       & "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] WHERE [GroupID] = @GroupID"
      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        cnConnection.Open()
        Using cmSql As New SqlCommand(strSql, cnConnection)
          cmSql.CommandTimeout = 15
          cmSql.Parameters.AddWithValue("@GroupID", intGroupID)
          Using adpTable As New SqlDataAdapter(cmSql)
            Using dtTable As New clsRalbetoDbGroup.clsRalbetoDtGroup
              adpTable.Fill(dtTable)
              ' Returns Nothing when no row has this GroupID.
              If dtTable.Rows.Count > 0 Then GetDataRow = DirectCast(dtTable.Rows(0), clsRalbetoDbGroup.clsRalbetoDrGroup)
            End Using
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch OriginalException As System.Threading.ThreadAbortException
      Throw
    Catch OriginalException As System.Exception
      Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataRow: Error retrieving data from table ""Group"": " & OriginalException.Message, OriginalException)
    End Try
  End Function

#End Region

#Region " GetDataTable Overloads "

  ''' <summary>
  ''' Queries all rows in the table.
  ''' </summary>
  ''' <returns>All rows in the table.</returns>
  Friend Shared Function GetDataTable() As clsRalbetoDbGroup.clsRalbetoDtGroup
    Try
      Dim strSql As String
      strSql = "" _
       & "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        cnConnection.Open()
        Using cmSql As New SqlCommand(strSql, cnConnection)
          cmSql.CommandTimeout = 15
          Using adpTable As New SqlDataAdapter(cmSql)
            ' The table is created before Fill, so an empty result gives an empty table, never
            ' Nothing.
            GetDataTable = New clsRalbetoDbGroup.clsRalbetoDtGroup
            adpTable.Fill(GetDataTable)
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch OriginalException As System.Threading.ThreadAbortException
      Throw
    Catch OriginalException As System.Exception
      Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & OriginalException.Message, OriginalException)
    End Try
  End Function

  ''' <summary>
  ''' Queries all rows in the table sorted by strOrderBy, a comma delimited list of column names.
  ''' </summary>
  ''' <param name="strOrderBy">One or more column names delimited by commas. Controls the sort order of records returned.</param>
  ''' <returns>All rows in the table.</returns>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDbGroup.clsRalbetoDtGroup
    Try
      Dim strSql As String
      strSql = "" _
       & "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]" _
       & " ORDER BY " & ValidOrderBy(strOrderBy)
      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        cnConnection.Open()
        Using cmSql As New SqlCommand(strSql, cnConnection)
          cmSql.CommandTimeout = 15
          Using adpTable As New SqlDataAdapter(cmSql)
            GetDataTableSort = New clsRalbetoDbGroup.clsRalbetoDtGroup
            adpTable.Fill(GetDataTableSort)
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch OriginalException As System.Threading.ThreadAbortException
      Throw
    Catch OriginalException As System.Exception
      Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & OriginalException.Message, OriginalException)
    End Try
  End Function

  ''' <summary>
  ''' Queries all rows matching the specified parameters.
  ''' </summary>
  ''' <param name="aspParams">One or more parameters appearing in the WHERE clause. Columns not appearing in this list are ignored for the purpose of querying records.</param>
  ''' <returns>Rows in the table matching the specified parameters.</returns>
  Friend Shared Function GetDataTable(ParamArray aspParams() As SqlParameter) As clsRalbetoDbGroup.clsRalbetoDtGroup
    ' Returns an empty table, never Nothing, when no row matches.
    Try
      Dim strSql As String
      Dim prmSql As SqlParameter
      Dim strWhereClauses As New List(Of String)
      strSql = "" _
       & "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
      For Each prmSql In aspParams
        If Not prmSql.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmSql.ParameterName)
        Else
          strWhereClauses.Add("[" & prmSql.ParameterName.Trim("@"c) & "] = " & prmSql.ParameterName)
        End If
      Next
      If strWhereClauses.Count > 0 Then
        strSql &= " WHERE " & Join(strWhereClauses.ToArray(), " AND ")
      End If
      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        cnConnection.Open()
        Using cmSql As New SqlCommand(strSql, cnConnection)
          cmSql.CommandTimeout = 15
          cmSql.Parameters.AddRange(aspParams)
          Using adpTable As New SqlDataAdapter(cmSql)
            GetDataTable = New clsRalbetoDbGroup.clsRalbetoDtGroup
            adpTable.Fill(GetDataTable)
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch OriginalException As System.Threading.ThreadAbortException
      Throw
    Catch OriginalException As System.Exception
      Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & OriginalException.Message, OriginalException)
    End Try
  End Function

  ''' <summary>
  ''' Queries all rows matching the specified parameters sorted by strOrderBy, a comma delimited list of column names.
  ''' </summary>
  ''' <param name="strOrderBy">One or more column names delimited by commas. Controls the sort order of records returned.</param>
  ''' <param name="aspParams">One or more parameters appearing in the WHERE clause. Columns not appearing in this list are ignored for the purpose of querying records.</param>
  ''' <returns>Rows in the table matching the specified parameters.</returns>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsRalbetoDbGroup.clsRalbetoDtGroup
    Try
      Dim strSql As String
      Dim prmSql As SqlParameter
      Dim strWhereClauses As New List(Of String)
      strSql = "" _
       & "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
      For Each prmSql In aspParams
        If Not prmSql.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmSql.ParameterName)
        Else
          strWhereClauses.Add("[" & prmSql.ParameterName.Trim("@"c) & "] = " & prmSql.ParameterName)
        End If
      Next
      If strWhereClauses.Count > 0 Then
        strSql &= " WHERE " & Join(strWhereClauses.ToArray(), " AND ")
      End If
      ' Appended after the WHERE clause, as SQL requires.
      strSql &= " ORDER BY " & ValidOrderBy(strOrderBy)
      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        cnConnection.Open()
        Using cmSql As New SqlCommand(strSql, cnConnection)
          cmSql.CommandTimeout = 15
          cmSql.Parameters.AddRange(aspParams)
          Using adpTable As New SqlDataAdapter(cmSql)
            GetDataTableSort = New clsRalbetoDbGroup.clsRalbetoDtGroup
            adpTable.Fill(GetDataTableSort)
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch OriginalException As System.Threading.ThreadAbortException
      Throw
    Catch OriginalException As System.Exception
      Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & OriginalException.Message, OriginalException)
    End Try
  End Function

  ''' <summary>
  ''' Queries all rows matching the specified parameters.
  ''' </summary>
  ''' <param name="aspParams">One or more parameters appearing in the WHERE clause. Columns not appearing in this list are ignored for the purpose of querying records.</param>
  ''' <returns>Rows in the table matching the specified parameters.</returns>
  Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlParameter) As clsRalbetoDbGroup.clsRalbetoDtGroup
    Try
      Dim strSql As String
      Dim prmSql As SqlParameter
      Dim strWhereClauses As New List(Of String)
      strSql = "" _
       & "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
      For Each prmSql In aspParams
        If Not prmSql.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmSql.ParameterName)
        Else
          If TypeOf prmSql.Value Is String Then
            strWhereClauses.Add("[" & prmSql.ParameterName.Trim("@"c) & "] LIKE " & prmSql.ParameterName)
          Else
            strWhereClauses.Add("[" & prmSql.ParameterName.Trim("@"c) & "] = " & prmSql.ParameterName)
          End If
        End If
      Next
      If strWhereClauses.Count > 0 Then
        strSql &= " WHERE " & Join(strWhereClauses.ToArray(), " AND ")
      End If
      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        cnConnection.Open()
        Using cmSql As New SqlCommand(strSql, cnConnection)
          cmSql.CommandTimeout = 15
          cmSql.Parameters.AddRange(aspParams)
          Using adpTable As New SqlDataAdapter(cmSql)
            GetDataTableLike = New clsRalbetoDbGroup.clsRalbetoDtGroup
            adpTable.Fill(GetDataTableLike)
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch OriginalException As System.Threading.ThreadAbortException
      Throw
    Catch OriginalException As System.Exception
      Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & OriginalException.Message, OriginalException)
    End Try
  End Function

  ''' <summary>
  ''' Queries all rows matching the specified parameters.
  ''' </summary>
  ''' <param name="aspParams">One or more parameters appearing in the WHERE clause. Columns not appearing in this list are ignored for the purpose of querying records.</param>
  ''' <returns>Rows in the table matching the specified parameters.</returns>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsRalbetoDbGroup.clsRalbetoDtGroup
    ' Combines the LIKE matching of GetDataTableLike with the sort rules of GetDataTableSort, and
    ' the same rules for strOrderBy apply.
    Try
      Dim strSql As String
      Dim prmSql As SqlParameter
      Dim strWhereClauses As New List(Of String)
      strSql = "" _
       & "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
      For Each prmSql In aspParams
        If Not prmSql.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmSql.ParameterName)
        Else
          If TypeOf prmSql.Value Is String Then
            strWhereClauses.Add("[" & prmSql.ParameterName.Trim("@"c) & "] LIKE " & prmSql.ParameterName)
          Else
            strWhereClauses.Add("[" & prmSql.ParameterName.Trim("@"c) & "] = " & prmSql.ParameterName)
          End If
        End If
      Next
      If strWhereClauses.Count > 0 Then
        strSql &= " WHERE " & Join(strWhereClauses.ToArray(), " AND ")
      End If
      strSql &= " ORDER BY " & ValidOrderBy(strOrderBy)
      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        cnConnection.Open()
        Using cmSql As New SqlCommand(strSql, cnConnection)
          cmSql.CommandTimeout = 15
          cmSql.Parameters.AddRange(aspParams)
          Using adpTable As New SqlDataAdapter(cmSql)
            GetDataTableLikeSort = New clsRalbetoDbGroup.clsRalbetoDtGroup
            adpTable.Fill(GetDataTableLikeSort)
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch OriginalException As System.Threading.ThreadAbortException
      Throw
    Catch OriginalException As System.Exception
      Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & OriginalException.Message, OriginalException)
    End Try
  End Function

  ''' <summary>
  ''' Queries row matching the table's primary key.
  ''' </summary>
  ''' <param name="intGroupID">Primary key column.</param>
  ''' <returns>Row matching the primary key.</returns>
  Friend Shared Function GetDataTable(ByVal intGroupID As Integer) As clsRalbetoDbGroup.clsRalbetoDtGroup
    Try
      Dim strSql As String
      strSql = "" _
       & "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] WHERE [GroupID] = @GroupID"
      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        cnConnection.Open()
        Using cmSql As New SqlCommand(strSql, cnConnection)
          cmSql.CommandTimeout = 15
          cmSql.Parameters.AddWithValue("@GroupID", intGroupID)
          Using adpTable As New SqlDataAdapter(cmSql)
            GetDataTable = New clsRalbetoDbGroup.clsRalbetoDtGroup
            adpTable.Fill(GetDataTable)
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch OriginalException As System.Threading.ThreadAbortException
      Throw
    Catch OriginalException As System.Exception
      Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & OriginalException.Message, OriginalException)
    End Try
  End Function

  ''' <summary>
  ''' Queries row matching the table's primary key sorted by strOrderBy, a comma delimited list of column names.
  ''' </summary>
  ''' <param name="strOrderBy">One or more column names delimited by commas. Controls the sort order of records returned.</param>
  ''' <param name="intGroupID">Primary key column.</param>
  ''' <returns>Row matching the primary key.</returns>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intGroupID As Integer) As clsRalbetoDbGroup.clsRalbetoDtGroup
    Try
      Dim strSql As String
      strSql = "" _
       & "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] WHERE [GroupID] = @GroupID" _
       & " ORDER BY " & ValidOrderBy(strOrderBy)
      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        cnConnection.Open()
        Using cmSql As New SqlCommand(strSql, cnConnection)
          cmSql.CommandTimeout = 15
          cmSql.Parameters.AddWithValue("@GroupID", intGroupID)
          Using adpTable As New SqlDataAdapter(cmSql)
            GetDataTableSort = New clsRalbetoDbGroup.clsRalbetoDtGroup
            adpTable.Fill(GetDataTableSort)
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch OriginalException As System.Threading.ThreadAbortException
      Throw
    Catch OriginalException As System.Exception
      Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & OriginalException.Message, OriginalException)
    End Try
  End Function

#End Region

#Region " GetDataSet Overloads "

  ''' <summary>
  ''' Queries all rows in the table.
  ''' </summary>
  ''' <returns>All rows in the table.</returns>
  Friend Shared Function GetDataSet() As clsRalbetoDsGroup
    Try
      Dim strSql As String
      strSql = "" _
       & "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        cnConnection.Open()
        Using cmSql As New SqlCommand(strSql, cnConnection)
          cmSql.CommandTimeout = 15
          Using adpTable As New SqlDataAdapter(cmSql)
            GetDataSet = New clsRalbetoDsGroup
            ' The name must match the table in clsRalbetoDsGroup so the rows fill it. Under a
            ' different name Fill would add a separate untyped table.
            adpTable.Fill(GetDataSet, "Group")
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch OriginalException As System.Threading.ThreadAbortException
      Throw
    Catch OriginalException As System.Exception
      Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & OriginalException.Message, OriginalException)
    End Try
  End Function

  ''' <summary>
  ''' Queries all rows in the table sorted by strOrderBy, a comma delimited list of column names.
  ''' </summary>
  ''' <param name="strOrderBy">One or more column names delimited by commas. Controls the sort order of records returned.</param>
  ''' <returns>All rows in the table.</returns>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsGroup
    Try
      Dim strSql As String
      strSql = "" _
       & "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]" _
       & " ORDER BY " & ValidOrderBy(strOrderBy)
      Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
        cnConnection.Open()
        Using cmSql As New SqlCommand(strSql, cnConnection)
          cmSql.CommandTimeout = 15
          Using adpTable As New SqlDataAdapter(cmSql)
            GetDataSetSort = New clsRalbetoDsGroup
            adpTable.Fill(GetDataSetSort, "Group")
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch OriginalException As System.Threading.ThreadAbortException
      Throw
    Catch OriginalException As System.Exception
      Throw New System.ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & OriginalException.Message, OriginalException)
    End Try
  End Function

#End Region

End Class 'clsRalbetoDbGroup
