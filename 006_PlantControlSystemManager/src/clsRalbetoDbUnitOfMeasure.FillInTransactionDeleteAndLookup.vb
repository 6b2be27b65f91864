' Reads, filters and deletes rows of the SQL Server table UnitOfMeasure, and filters rows already
' loaded into the nested typed table. Most SQL methods build their WHERE clause from SqlParameter
' names: each "@Name" becomes "[Name] = @Name", or "[Name] LIKE @Name" for string values in the
' Like variants, and the terms are joined with AND. The same parameter objects are then bound to
' the command, so each parameter name must be a column name with a leading '@'. The Param helpers
' build parameters named and typed this way. Fill variants load rows into the "UnitOfMeasure"
' table of a caller's DataSet. Delete variants either open their own connection from
' modGlobals.Connection.RalbetoConnectionString or run on the caller's connection and transaction.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbUnitOfMeasure

  Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim lstWhere As New List(Of String)
      strSql = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"
      For Each spParam In aspParams
        ' The column name is derived by removing the '@', so a name without one is rejected before
        ' any SQL is built or sent.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Trim removes '@' from both ends of the name, so "@UnitOfMeasureID" becomes the term
        ' "[UnitOfMeasureID] = @UnitOfMeasureID".
        lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If lstWhere.Count > 0 Then
        ' Two parameters give "WHERE [A] = @A AND [B] = @B", so a row must match all of them.
        strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
      End If
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        ' The timeout is in seconds, and every command in this class uses the same 15.
        scCommand.CommandTimeout = 15
        ' Binding the same objects that named the WHERE terms gives each placeholder its value and
        ' type.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          ' The adapter adds the rows to the DataSet table named "UnitOfMeasure" and creates that
          ' table if it is absent.
          sdaAdapter.Fill(dsDataSet, "UnitOfMeasure")
        End Using
      End Using
    Catch exAbort As Threading.ThreadAbortException
      ' A thread abort is rethrown as is, so the catch-all below does not wrap it in an
      ' ApplicationException.
      Throw
    Catch ex As Exception
      ' The original exception is kept as InnerException, and its message is added after the
      ' method and table name.
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Works like Fill with parameters, but adds an ORDER BY clause built by OrderByTerm from
  ''' strOrderBy.
  ''' </summary>
  Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim lstWhere As New List(Of String)
      strSql = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If lstWhere.Count > 0 Then
        strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
      End If
      ' ORDER BY must come after WHERE in SQL, so it is added only after the filter terms.
      strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          sdaAdapter.Fill(dsDataSet, "UnitOfMeasure")
        End Using
      End Using
    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Sub

  Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim lstWhere As New List(Of String)
      strSql = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The choice depends on the runtime type of Value, not on SqlDbType. An unset (Nothing)
        ' value or a DBNull value is not a String, so it gets "=".
        If TypeOf spParam.Value Is String Then
          lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstWhere.Count > 0 Then
        strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
      End If
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          sdaAdapter.Fill(dsDataSet, "UnitOfMeasure")
        End Using
      End Using
    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Combines FillLike's LIKE-for-strings filter with FillSort's ORDER BY, which is added after the
  ''' WHERE clause.
  ''' </summary>
  Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim lstWhere As New List(Of String)
      strSql = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstWhere.Count > 0 Then
        strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
      End If
      strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          sdaAdapter.Fill(dsDataSet, "UnitOfMeasure")
        End Using
      End Using
    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Loads at most the rows whose UnitOfMeasureID equals the given value. The SQL text is fixed,
  ''' and AddWithValue infers an int parameter from the Integer argument.
  ''' </summary>
  Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intUnitOfMeasureID As Integer)
    Try
      Dim strSql As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure] WHERE [UnitOfMeasureID] = @UnitOfMeasureID"
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          sdaAdapter.Fill(dsDataSet, "UnitOfMeasure")
        End Using
      End Using
    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: Error retrieving data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Opens its own connection and runs without a transaction, so the delete commits at once, apart
  ''' from any transaction the caller holds. If no row matches, nothing happens and no error is
  ''' raised, because the affected-row count is discarded.
  ''' </summary>
  Friend Shared Sub Delete(ByVal intUnitOfMeasureID As Integer)
    Try
      Dim strSql As String = "DELETE FROM [UnitOfMeasure] WHERE [UnitOfMeasureID] = @UnitOfMeasureID"
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)
          scCommand.ExecuteNonQuery()
        End Using
        ' The explicit Close comes before Using disposes the connection, and disposal would close
        ' it anyway.
        scConnection.Close()
      End Using
    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Delete: Error deleting data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes the rows that match every parameter, on its own connection. With no parameters the
  ''' statement is just "DELETE FROM [UnitOfMeasure]", which removes every row in the table.
  ''' </summary>
  Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim lstWhere As New List(Of String)
      strSql = "DELETE FROM [UnitOfMeasure]"
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        ' Parameter names are checked only after the connection has opened, so a bad name still
        ' opens and closes a connection before the exception.
        For Each spParam In aspParams
          If Not spParam.ParameterName.StartsWith("@") Then
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          End If
          lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        Next
        If lstWhere.Count > 0 Then
          strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
        End If
        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          scCommand.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using
    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Delete: Error deleting data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Runs on the caller's connection, which must already be open. No transaction is passed, so if
  ''' that connection has a pending local transaction, ADO.NET refuses to execute the command.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intUnitOfMeasureID As Integer)
    Try
      Dim strSql As String = "DELETE FROM [UnitOfMeasure] WHERE [UnitOfMeasureID] = @UnitOfMeasureID"
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)
        scCommand.ExecuteNonQuery()
      End Using
    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Delete: Error deleting data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Parameter-filtered delete on the caller's open connection, without a transaction. An empty
  ''' parameter list deletes every row.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim lstWhere As New List(Of String)
      strSql = "DELETE FROM [UnitOfMeasure]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If lstWhere.Count > 0 Then
        strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
      End If
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        scCommand.ExecuteNonQuery()
      End Using
    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Delete: Error deleting data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Runs inside the caller's transaction, so the delete takes effect only if the caller commits
  ''' it, and a rollback undoes it.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intUnitOfMeasureID As Integer)
    Try
      Dim strSql As String = "DELETE FROM [UnitOfMeasure] WHERE [UnitOfMeasureID] = @UnitOfMeasureID"
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)
        scCommand.ExecuteNonQuery()
      End Using
    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Delete: Error deleting data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Parameter-filtered delete inside the caller's transaction. As in the other variants, an empty
  ''' parameter list leaves out the WHERE clause and deletes every row.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSql As String
      Dim spParam As SqlParameter
      Dim lstWhere As New List(Of String)
      strSql = "DELETE FROM [UnitOfMeasure]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If lstWhere.Count > 0 Then
        strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
      End If
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        scCommand.ExecuteNonQuery()
      End Using
    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Delete: Error deleting data from table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Sub

  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtUnitOfMeasure, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrUnitOfMeasure
    Dim lstFilter As New List(Of String)
    Try
      Dim spParam As SqlParameter
      Dim adrRows() As clsRalbetoDrUnitOfMeasure
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          ' Substring(1) removes only the leading '@'. Single quotes are doubled so the value
          ' stays a single literal, so "kg's" becomes 'kg''s'.
          lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          ' CStr of a Boolean gives "True" or "False", and the filter syntax accepts both as
          ' literals.
          lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
        ElseIf TypeOf spParam.Value Is DateTime Then
          ' The invariant culture keeps the separators in the fixed MM/dd/yyyy HH:mm:ss pattern
          ' the same whatever the current culture is, and the # delimiters mark the text as a date
          ' literal.
          lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          ' Invariant formatting writes a decimal point, so 1.5 becomes "1.5" and not a
          ' culture-specific "1,5".
          lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is Guid Then
          lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
        Else
          ' Any other type is rejected, including DBNull, because none of the branches above match
          ' it.
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next
      ' Each term is ANDed with the others, so a row must satisfy all of them, just as in the SQL
      ' builders.
      adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray())), clsRalbetoDrUnitOfMeasure())
      ' A lookup with no match returns Nothing rather than throwing, so callers must test the
      ' result.
      If adrRows Is Nothing OrElse adrRows.Length = 0 Then
        Return Nothing
      End If
      Return adrRows(0)
    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.LookupDataRowFromTable: Error filtering data in table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Uses the same in-memory filter as LookupDataRowFromTable, but returns a new typed table
  ''' holding copies of every matching row instead of only the first. When nothing matches, the
  ''' result is an empty table.
  ''' </summary>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtUnitOfMeasure, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtUnitOfMeasure
    Dim lstFilter As New List(Of String)
    Dim spParam As SqlParameter
    Dim adrRows() As clsRalbetoDrUnitOfMeasure
    Dim drRow As clsRalbetoDrUnitOfMeasure
    Dim dtResult As clsRalbetoDtUnitOfMeasure
    Try
      ' The result table is created before any filtering, so a successful call returns a table
      ' even when no row matches.
      dtResult = New clsRalbetoDtUnitOfMeasure()
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
        ElseIf TypeOf spParam.Value Is DateTime Then
          lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is Guid Then
          lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
        Else
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next
      adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray())), clsRalbetoDrUnitOfMeasure())
      If adrRows IsNot Nothing Then
        For Each drRow In adrRows
          ' ImportRow copies a row's values and row state into dtResult. The matched rows
          ' themselves stay in dtTable.
          dtResult.ImportRow(drRow)
        Next
      End If
    Catch exAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.LookupDataTableFromTable: Error filtering data in table ""UnitOfMeasure"": " & ex.Message, ex)
    End Try
    Return dtResult
  End Function

  ''' <summary>
  ''' Each Param helper gives the parameter its column's name with '@' and an explicit SqlDbType, so
  ''' the WHERE builders above produce a valid column term for it.
  ''' </summary>
  Friend Shared Function ParamUnitOfMeasureID(ByVal intUnitOfMeasureID As Integer) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@UnitOfMeasureID", .SqlDbType = SqlDbType.Int, .Value = intUnitOfMeasureID}
  End Function

  Friend Shared Function ParamUnitOfMeasureDescription(ByVal strUnitOfMeasureDescription As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@UnitOfMeasureDescription", .SqlDbType = SqlDbType.NVarChar, .Value = strUnitOfMeasureDescription}
  End Function

  Friend Shared Function LikeParamUnitOfMeasureDescription(ByVal strUnitOfMeasureDescription As String) As SqlParameter
    ' The escaped text is wrapped in %, so this parameter matches anywhere only through the LIKE
    ' branch of FillLike or FillLikeSort. Fill or a Lookup method would compare the column with
    ' the literal "%...%" text instead.
    Return New SqlParameter() With {.ParameterName = "@UnitOfMeasureDescription", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strUnitOfMeasureDescription) & "%"}
  End Function

  Friend Shared Function ParamUnitOfMeasureActive(ByVal blnUnitOfMeasureActive As Boolean) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@UnitOfMeasureActive", .SqlDbType = SqlDbType.Bit, .Value = blnUnitOfMeasureActive}
  End Function

  Partial Friend Class clsRalbetoDtUnitOfMeasure
    Inherits TypedTableBase(Of clsRalbetoDrUnitOfMeasure)

    Private m_dcUnitOfMeasureID As DataColumn
    Private m_dcUnitOfMeasureDescription As DataColumn
    Private m_dcUnitOfMeasureActive As DataColumn

    ''' <summary>
    ''' The table name "UnitOfMeasure" matches the name the Fill methods load into. BeginInit and
    ''' EndInit bracket InitClass so the table finishes its initialization only once setup is done.
    ''' </summary>
    Public Sub New()
      MyBase.New()
      Me.TableName = "UnitOfMeasure"
      Me.BeginInit()
      InitClass()
      Me.EndInit()
    End Sub

    ''' <summary>
    ''' Copies table-level settings from another table. CaseSensitive, Locale and Namespace are set
    ''' only where they differ from the source table's DataSet, so that table must belong to a
    ''' DataSet. Columns and rows are not copied.
    ''' </summary>
    Friend Sub New(ByVal table As DataTable)
      MyBase.New()
      Me.TableName = table.TableName
      If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then Me.CaseSensitive = table.CaseSensitive
      If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then Me.Locale = table.Locale
      If (table.Namespace <> table.DataSet.Namespace) Then Me.Namespace = table.Namespace
      Me.Prefix = table.Prefix
      Me.MinimumCapacity = table.MinimumCapacity
    End Sub

    ''' <summary>
    ''' The base constructor restores the table from serialized data, and InitVars is then called in
    ''' place of InitClass.
    ''' </summary>
    Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      InitVars()
    End Sub

    Public ReadOnly Property UnitOfMeasureIDColumn() As DataColumn
      Get
        Return m_dcUnitOfMeasureID
      End Get
    End Property

    Public ReadOnly Property UnitOfMeasureDescriptionColumn() As DataColumn
      Get
        Return m_dcUnitOfMeasureDescription
      End Get
    End Property

    Public ReadOnly Property UnitOfMeasureActiveColumn() As DataColumn
      Get
        Return m_dcUnitOfMeasureActive
      End Get
    End Property

    Public Event UnitOfMeasureRowChanging As UnitOfMeasureRowChangeEventHandler
    Public Event UnitOfMeasureRowChanged As UnitOfMeasureRowChangeEventHandler
    Public Event UnitOfMeasureRowDeleting As UnitOfMeasureRowChangeEventHandler
    Public Event UnitOfMeasureRowDeleted As UnitOfMeasureRowChangeEventHandler

    Public ReadOnly Property Count() As Integer
      Get
        ' Equal to Rows.Count, so deleted rows still counted in Rows are included.
        Return Me.Rows.Count()
      End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Int32) As clsRalbetoDrUnitOfMeasure
      Get
        ' The cast assumes every row in Rows is a clsRalbetoDrUnitOfMeasure. An index outside 0 to
        ' Count - 1 throws.
        Return CType(Me.Rows(index), clsRalbetoDrUnitOfMeasure)
      End Get
    End Property

  End Class

End Class
