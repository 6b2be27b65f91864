Option Strict On
Option Explicit On

Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsRalbetoDbProductArea

  Friend Shared Sub Update(ByVal intProductAreaID As Integer, ByVal ParamArray aspParams() As SqlParameter)
    Dim strSql As String
    ' Collects one "[column] = @name" fragment per parameter, in the order given, so the SET
    ' assignments follow the caller's parameter order.
    Dim astrSetSqlList As New List(Of String)

    Try
      For Each spParam As SqlParameter In aspParams
        ' This throw is inside the Try, so the outer catch wraps it as well. The caller gets an
        ' ApplicationException that starts with "clsRalbetoDbProductArea.Update:" and holds this
        ' exception as InnerException.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Each parameter name also serves as the column name. For example, "@ProductAreaActive"
        ' becomes "[ProductAreaActive] = @ProductAreaActive". A name without the leading '@' is
        ' refused before any connection opens. With no parameters the SET list is empty, the
        ' server rejects the statement, and the error surfaces as ApplicationException.
        astrSetSqlList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next
      ' For parameters "@ProductAreaDescription" and "@ProductAreaActive", the text becomes
      ' "UPDATE [ProductArea] SET [ProductAreaDescription] = @ProductAreaDescription,
      ' [ProductAreaActive] = @ProductAreaActive WHERE [ProductAreaID] = @ProductAreaID". Only
      ' names enter the SQL text; the values travel as parameters.
      strSql = "UPDATE [ProductArea] SET " & String.Join(", ", astrSetSqlList.ToArray()) &
        " WHERE [ProductAreaID] = @ProductAreaID"

      ' The connection is created for this call only. The Using blocks dispose the command and
      ' connection even when ExecuteNonQuery throws, before the catch below wraps the error.
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scmCommand As New SqlCommand(strSql, scConnection)
          ' Commands wait at most 15 seconds. A timeout arrives as a SqlException and is wrapped
          ' below.
          scmCommand.CommandTimeout = 15
          ' This name is always added here, so a caller parameter also named "@ProductAreaID"
          ' would put a second parameter of the same name on the command.
          scmCommand.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = intProductAreaID
          ' AddRange attaches the caller's SqlParameter objects to this command's collection. A
          ' parameter belongs to only one collection at a time, so the same instances cannot be
          ' passed to a second call. Create new ones each time.
          scmCommand.Parameters.AddRange(aspParams)
          ' The returned row count is discarded, so the caller cannot tell whether
          ' intProductAreaID matched a row.
          scmCommand.ExecuteNonQuery()
        End Using
        ' Dispose at End Using also closes the connection, so this explicit Close matters only on
        ' the success path.
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      ' This catch has to stay ahead of the general one. It lets a thread abort pass through as
      ' itself instead of being wrapped into an ApplicationException.
      Throw
    Catch ex As Exception
      ' Every other failure is wrapped with the method and table name, and the original exception
      ' is kept as InnerException.
      Throw New ApplicationException("clsRalbetoDbProductArea.Update: " &
       "Error updating record in table ""ProductArea"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Writes all three editable columns of one row on a connection the caller has already opened.
  ''' Every column is overwritten, so to change one column the caller must pass the current values
  ''' of the other two.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intProductAreaID As Integer, ByVal strProductAreaDescription As String, ByVal blnProductAreaActive As Boolean, ByVal intProductAreaSortOrder As System.Nullable(Of Integer))
    Dim strSql As String

    Try
      ' The same UPDATE text appears in each typed and row-based overload, so a column change must
      ' be made in all of them.
      strSql = "UPDATE [ProductArea] SET [ProductAreaDescription] = @ProductAreaDescription, " &
       "[ProductAreaActive] = @ProductAreaActive, [ProductAreaSortOrder] = @ProductAreaSortOrder " &
       "WHERE [ProductAreaID] = @ProductAreaID"
      ' The caller owns scConnection. It must already be open, and it is neither opened nor closed
      ' here.
      Using scmCommand As New SqlCommand(strSql, scConnection)
        scmCommand.CommandTimeout = 15
        scmCommand.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = intProductAreaID
        ' VarChar is given no size, so SqlClient takes the size from the string's length. A
        ' description of Nothing leaves Value as Nothing, and the missing-parameter failure
        ' described below applies to it too.
        scmCommand.Parameters.Add("@ProductAreaDescription", SqlDbType.VarChar).Value = strProductAreaDescription
        ' The Boolean goes out as Bit: True is sent as 1 and False as 0.
        scmCommand.Parameters.Add("@ProductAreaActive", SqlDbType.Bit).Value = blnProductAreaActive
        ' A missing sort order is sent as DBNull to write SQL NULL. A parameter whose Value is
        ' Nothing is not sent at all, and the statement then fails for a missing parameter.
        If Not intProductAreaSortOrder.HasValue Then
          scmCommand.Parameters.Add("@ProductAreaSortOrder", SqlDbType.Int).Value = DBNull.Value
        Else
          ' HasValue is True on this branch, so the boxed value is the Integer itself, for example
          ' 5.
          scmCommand.Parameters.Add("@ProductAreaSortOrder", SqlDbType.Int).Value = intProductAreaSortOrder
        End If
        ' The affected row count is ignored, so an ID that matches no row updates nothing and
        ' raises no error.
        scmCommand.ExecuteNonQuery()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.Update: " &
       "Error updating record in table ""ProductArea"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Runs the same statement as the overload above, but every value is read from drRow by the
  ''' field-name constants, including the ID in the WHERE clause. The row itself therefore decides
  ''' which record is written.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrProductArea)
    Dim strSql As String

    Try
      strSql = "UPDATE [ProductArea] SET [ProductAreaDescription] = @ProductAreaDescription, " &
       "[ProductAreaActive] = @ProductAreaActive, [ProductAreaSortOrder] = @ProductAreaSortOrder " &
       "WHERE [ProductAreaID] = @ProductAreaID"
      Using scmCommand As New SqlCommand(strSql, scConnection)
        scmCommand.CommandTimeout = 15
        ' Row values go through as they are, so a DBNull held in the row is written as NULL.
        scmCommand.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = drRow(FieldNameProductAreaID)
        scmCommand.Parameters.Add("@ProductAreaDescription", SqlDbType.VarChar).Value = drRow(FieldNameProductAreaDescription)
        scmCommand.Parameters.Add("@ProductAreaActive", SqlDbType.Bit).Value = drRow(FieldNameProductAreaActive)
        scmCommand.Parameters.Add("@ProductAreaSortOrder", SqlDbType.Int).Value = drRow(FieldNameProductAreaSortOrder)
        scmCommand.ExecuteNonQuery()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.Update: " &
       "Error updating record in table ""ProductArea"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' The dynamic SET update, run on a connection the caller has opened. That connection stays open
  ''' afterwards, so several updates can share it.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intProductAreaID As Integer, ByVal ParamArray aspParams() As SqlParameter)
    Dim strSql As String
    Dim astrSetSqlList As New List(Of String)

    Try
      For Each spParam As SqlParameter In aspParams
        ' Same name-to-column rule as the parameterless-connection overload, but run on the
        ' caller's open connection.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        astrSetSqlList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next
      strSql = "UPDATE [ProductArea] SET " & String.Join(", ", astrSetSqlList.ToArray()) &
        " WHERE [ProductAreaID] = @ProductAreaID"

      Using scmCommand As New SqlCommand(strSql, scConnection)
        scmCommand.CommandTimeout = 15
        scmCommand.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = intProductAreaID
        ' The caller's parameters are attached only after every name has passed the loop's check.
        ' One bad name anywhere in the array stops the call before the command runs.
        scmCommand.Parameters.AddRange(aspParams)
        scmCommand.ExecuteNonQuery()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.Update: " &
       "Error updating record in table ""ProductArea"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' The typed-value update run inside the caller's transaction. This method neither commits nor
  ''' rolls back; the caller decides that after the method returns or throws.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal stTransaction As Data.SqlClient.SqlTransaction, ByVal intProductAreaID As Integer, ByVal strProductAreaDescription As String, ByVal blnProductAreaActive As Boolean, ByVal intProductAreaSortOrder As System.Nullable(Of Integer))
    Dim strSql As String

    Try
      strSql = "UPDATE [ProductArea] SET [ProductAreaDescription] = @ProductAreaDescription, " &
       "[ProductAreaActive] = @ProductAreaActive, [ProductAreaSortOrder] = @ProductAreaSortOrder " &
       "WHERE [ProductAreaID] = @ProductAreaID"
      ' The transaction must belong to scConnection. SqlClient refuses a command without the
      ' transaction while that connection has a pending local transaction, so the overloads
      ' without stTransaction cannot run on it.
      Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scmCommand.CommandTimeout = 15
        scmCommand.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = intProductAreaID
        scmCommand.Parameters.Add("@ProductAreaDescription", SqlDbType.VarChar).Value = strProductAreaDescription
        scmCommand.Parameters.Add("@ProductAreaActive", SqlDbType.Bit).Value = blnProductAreaActive
        ' The same DBNull rule as in the connection-only typed overload: a missing sort order
        ' becomes SQL NULL.
        If Not intProductAreaSortOrder.HasValue Then
          scmCommand.Parameters.Add("@ProductAreaSortOrder", SqlDbType.Int).Value = DBNull.Value
        Else
          scmCommand.Parameters.Add("@ProductAreaSortOrder", SqlDbType.Int).Value = intProductAreaSortOrder
        End If
        scmCommand.ExecuteNonQuery()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.Update: " &
       "Error updating record in table ""ProductArea"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' The row-based update inside the caller's transaction. The values and the WHERE ID all come
  ''' from drRow, as in the connection-only row overload.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal stTransaction As Data.SqlClient.SqlTransaction, ByVal drRow As clsRalbetoDrProductArea)
    Dim strSql As String

    Try
      strSql = "UPDATE [ProductArea] SET [ProductAreaDescription] = @ProductAreaDescription, " &
       "[ProductAreaActive] = @ProductAreaActive, [ProductAreaSortOrder] = @ProductAreaSortOrder " &
       "WHERE [ProductAreaID] = @ProductAreaID"
      Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scmCommand.CommandTimeout = 15
        scmCommand.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = drRow(FieldNameProductAreaID)
        scmCommand.Parameters.Add("@ProductAreaDescription", SqlDbType.VarChar).Value = drRow(FieldNameProductAreaDescription)
        scmCommand.Parameters.Add("@ProductAreaActive", SqlDbType.Bit).Value = drRow(FieldNameProductAreaActive)
        scmCommand.Parameters.Add("@ProductAreaSortOrder", SqlDbType.Int).Value = drRow(FieldNameProductAreaSortOrder)
        scmCommand.ExecuteNonQuery()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.Update: " &
       "Error updating record in table ""ProductArea"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' The dynamic SET update inside the caller's transaction. Each call builds a fresh SET list, so
  ''' separate calls within one transaction can change different sets of columns.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal stTransaction As Data.SqlClient.SqlTransaction, ByVal intProductAreaID As Integer, ByVal ParamArray aspParams() As SqlParameter)
    Dim strSql As String
    Dim astrSetSqlList As New List(Of String)

    Try
      For Each spParam As SqlParameter In aspParams
        ' Same name-to-column rule, run on the caller's connection inside its transaction.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        astrSetSqlList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next
      strSql = "UPDATE [ProductArea] SET " & String.Join(", ", astrSetSqlList.ToArray()) &
        " WHERE [ProductAreaID] = @ProductAreaID"

      Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scmCommand.CommandTimeout = 15
        scmCommand.Parameters.Add("@ProductAreaID", SqlDbType.Int).Value = intProductAreaID
        scmCommand.Parameters.AddRange(aspParams)
        scmCommand.ExecuteNonQuery()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.Update: " &
       "Error updating record in table ""ProductArea"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Reads the ProductArea table into a typed table and returns its first row, or Nothing when the
  ''' table is empty.
  ''' </summary>
  Friend Overloads Shared Function GetDataRow() As clsRalbetoDrProductArea
    Dim strSql As String
    Dim dr As clsRalbetoDrProductArea = Nothing

    Try
      strSql = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], " &
       "[ProductAreaSortOrder] " &
       "FROM [ProductArea]"

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scmCommand As New SqlCommand(strSql, scConnection)
          scmCommand.CommandTimeout = 15
          ' Fill runs on the connection that is already open and leaves it open, so the explicit
          ' Close below still applies.
          Using sdaAdapter As New SqlDataAdapter(scmCommand)
            Using dt As New clsRalbetoDtProductArea
              ' Fill loads every row the SELECT returns; only then is the first one picked.
              sdaAdapter.Fill(dt)
              ' With no WHERE or ORDER BY this returns whichever row the server delivers first. An
              ' empty table returns Nothing.
              If dt.Rows.Count > 0 Then dr = CType(dt.Rows(0), clsRalbetoDrProductArea)
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.GetDataRow: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
    End Try

    Return dr
  End Function

  ''' <summary>
  ''' Returns the first row whose columns equal all of the given parameter values. Parameter names
  ''' map to column names, as in the dynamic Update overloads.
  ''' </summary>
  Friend Overloads Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrProductArea
    Dim strSql As String
    Dim dr As clsRalbetoDrProductArea = Nothing

    Try
      Dim aWhereSqlList As New List(Of String)
      strSql = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], " &
       "[ProductAreaSortOrder] " &
       "FROM [ProductArea]"
      ' For "@ProductAreaActive" with value True and "@ProductAreaSortOrder" with value 3, the
      ' statement ends "WHERE [ProductAreaActive] = @ProductAreaActive AND [ProductAreaSortOrder]
      ' = @ProductAreaSortOrder".
      For Each spParam As SqlParameter In aspParams
        ' Each name is checked inside the loop, so nothing reaches the server when any name is
        ' wrong. The outer catch wraps this exception like any other.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Trim removes '@' from both ends, whereas the Update overloads use TrimStart. For
        ' example, "@Name@" becomes column "Name" here.
        aWhereSqlList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      ' Conditions are joined with AND. With no parameters there is no WHERE clause and the whole
      ' table is read.
      If aWhereSqlList.Count > 0 Then strSql &= " WHERE " & Join(aWhereSqlList.ToArray, " AND ")

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scmCommand As New SqlCommand(strSql, scConnection)
          scmCommand.CommandTimeout = 15
          ' The WHERE text and these parameters come from the same objects, so every placeholder
          ' in the text has a matching parameter.
          scmCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scmCommand)
            Using dt As New clsRalbetoDtProductArea
              sdaAdapter.Fill(dt)
              ' Only the first matching row is returned. Nothing means no row matched.
              If dt.Rows.Count > 0 Then dr = CType(dt.Rows(0), clsRalbetoDrProductArea)
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.GetDataRow: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
    End Try

    Return dr
  End Function

  ''' <summary>
  ''' A single-row lookup that chooses LIKE or "=" for each parameter, then returns the first
  ''' matching row or Nothing.
  ''' </summary>
  Friend Overloads Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrProductArea
    Dim strSql As String
    Dim dr As clsRalbetoDrProductArea = Nothing

    Try
      Dim aWhereSqlList As New List(Of String)
      ' The column list is fixed, so parameter names must match these columns or the server
      ' rejects the statement.
      strSql = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], " &
       "[ProductAreaSortOrder] " &
       "FROM [ProductArea]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' String values are compared with LIKE, so the caller supplies any wildcards, for example
        ' "%Pack%". All other values are compared with "=".
        If TypeOf (spParam.Value) Is String Then
          aWhereSqlList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          ' The choice follows the runtime type of Value, not the parameter's SqlDbType, so
          ' Integer and Boolean values get "=". A DBNull value also lands here, and "= NULL"
          ' matches no row under the default ANSI_NULLS setting.
          aWhereSqlList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      ' For "@ProductAreaDescription" = "A%" and "@ProductAreaActive" = True, this appends "WHERE
      ' [ProductAreaDescription] LIKE @ProductAreaDescription AND [ProductAreaActive] =
      ' @ProductAreaActive".
      If aWhereSqlList.Count > 0 Then strSql &= " WHERE " & Join(aWhereSqlList.ToArray, " AND ")

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scmCommand As New SqlCommand(strSql, scConnection)
          scmCommand.CommandTimeout = 15
          scmCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scmCommand)
            Using dt As New clsRalbetoDtProductArea
              sdaAdapter.Fill(dt)
              If dt.Rows.Count > 0 Then dr = CType(dt.Rows(0), clsRalbetoDrProductArea)
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.GetDataRow: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
    End Try

    Return dr
  End Function

  ''' <summary>
  ''' A lookup by key value that returns Nothing when no row has this ID.
  ''' </summary>
  Friend Overloads Shared Function GetDataRow(ByVal intProductAreaID As Integer) As clsRalbetoDrProductArea
    Dim strSql As String
    Dim dr As clsRalbetoDrProductArea = Nothing

    Try
      strSql = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], " &
       "[ProductAreaSortOrder] " &
       "FROM [ProductArea] WHERE [ProductAreaID] = @ProductAreaID"

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scmCommand As New SqlCommand(strSql, scConnection)
          scmCommand.CommandTimeout = 15
          ' AddWithValue infers SqlDbType.Int from the Integer argument.
          scmCommand.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)
          Using sdaAdapter As New SqlDataAdapter(scmCommand)
            Using dt As New clsRalbetoDtProductArea
              sdaAdapter.Fill(dt)
              If dt.Rows.Count > 0 Then dr = CType(dt.Rows(0), clsRalbetoDrProductArea)
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.GetDataRow: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
    End Try

    Return dr
  End Function

  ''' <summary>
  ''' Returns every row of ProductArea in a new typed table. With no ORDER BY, the rows come in
  ''' whatever order the server delivers.
  ''' </summary>
  Friend Overloads Shared Function GetDataTable() As clsRalbetoDtProductArea
    Dim strSql As String
    Dim dt As clsRalbetoDtProductArea

    Try
      strSql = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], " &
       "[ProductAreaSortOrder] " &
       "FROM [ProductArea]"

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scmCommand As New SqlCommand(strSql, scConnection)
          scmCommand.CommandTimeout = 15
          Using sdaAdapter As New SqlDataAdapter(scmCommand)
            ' The table is not disposed here because it is returned, so the caller owns it. When
            ' no rows exist it is empty, never Nothing.
            dt = New clsRalbetoDtProductArea
            sdaAdapter.Fill(dt)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
    End Try

    Return dt
  End Function

  ''' <summary>
  ''' Returns every row sorted by strOrderBy. A value that is not Nothing must match
  ''' SortListOrBlankPattern, or the call fails before any connection opens. Nothing skips the check
  ''' and is passed to OrderByTerm as it is.
  ''' </summary>
  Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtProductArea
    Dim strSql As String
    Dim dt As clsRalbetoDtProductArea

    Try
      ' The ApplicationException raised here is wrapped again by the catch below, so the caller
      ' finds it as InnerException.
      If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
        Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      End If
      ' The ORDER BY keyword is always written, so the statement runs only if OrderByTerm returns
      ' a valid sort list.
      strSql = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], " &
       "[ProductAreaSortOrder] " &
       "FROM [ProductArea] " &
       "ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scmCommand As New SqlCommand(strSql, scConnection)
          scmCommand.CommandTimeout = 15
          Using sdaAdapter As New SqlDataAdapter(scmCommand)
            ' dt is returned only when Fill succeeds. On an error, the wrapped exception
            ' propagates and no table reaches the caller.
            dt = New clsRalbetoDtProductArea
            sdaAdapter.Fill(dt)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
    End Try

    Return dt
  End Function

  ''' <summary>
  ''' Returns all rows whose columns equal every given value, as a typed table. With no parameters
  ''' it returns the whole table, and when nothing matches it returns an empty table.
  ''' </summary>
  Friend Overloads Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtProductArea
    Dim strSql As String
    Dim dt As clsRalbetoDtProductArea

    Try
      Dim aWhereSqlList As New List(Of String)
      strSql = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], " &
       "[ProductAreaSortOrder] " &
       "FROM [ProductArea]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Uses Trim, as GetDataRow does, so the same parameter names select the same columns in
        ' both methods.
        aWhereSqlList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If aWhereSqlList.Count > 0 Then strSql &= " WHERE " & Join(aWhereSqlList.ToArray, " AND ")

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scmCommand As New SqlCommand(strSql, scConnection)
          scmCommand.CommandTimeout = 15
          scmCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scmCommand)
            dt = New clsRalbetoDtProductArea
            sdaAdapter.Fill(dt)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
    End Try

    Return dt
  End Function

  ''' <summary>
  ''' The filtered and sorted variant. It builds the WHERE list exactly as GetDataTable does, then
  ''' checks the sort text and appends it.
  ''' </summary>
  Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtProductArea
    Dim strSql As String
    Dim dt As clsRalbetoDtProductArea

    Try
      Dim aWhereSqlList As New List(Of String)
      strSql = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], " &
       "[ProductAreaSortOrder] " &
       "FROM [ProductArea]"
      For Each spParam As SqlParameter In aspParams
        ' The loop runs before the sort check, so a bad parameter name is reported before a bad
        ' ORDER BY text.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        aWhereSqlList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If aWhereSqlList.Count > 0 Then strSql &= " WHERE " & Join(aWhereSqlList.ToArray, " AND ")
      ' The ORDER BY text gets the same column-list check as in the parameterless overload. It is
      ' appended after the WHERE clause so the clauses stay in SQL order.
      If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
        Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      End If
      ' For a strOrderBy that passes the check and one parameter "@ProductAreaActive", the
      ' statement reads "... FROM [ProductArea] WHERE [ProductAreaActive] = @ProductAreaActive
      ' ORDER BY " followed by OrderByTerm's result.
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scmCommand As New SqlCommand(strSql, scConnection)
          scmCommand.CommandTimeout = 15
          scmCommand.Parameters.AddRange(aspParams)
          Using sdaAdapter As New SqlDataAdapter(scmCommand)
            dt = New clsRalbetoDtProductArea
            sdaAdapter.Fill(dt)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
    End Try

    Return dt
  End Function

End Class
