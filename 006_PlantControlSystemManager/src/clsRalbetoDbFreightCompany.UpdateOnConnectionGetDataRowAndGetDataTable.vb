' Reads and updates rows of the FreightCompany table through SqlClient, loading results into the
' typed clsRalbetoDtFreightCompany table and its clsRalbetoDrFreightCompany rows. The Update
' overloads run on a connection the caller supplies, some of them inside the caller's transaction.
' Every select opens and closes its own connection from Connection.RalbetoConnectionString, so
' reads never join a transaction the caller holds. Several overloads turn SqlParameter names into
' column names: the text after '@' becomes a bracketed column, joined with commas for SET or with
' AND for WHERE, and the same parameter objects are then bound to the command. Failures other than
' ThreadAbortException are rewrapped in an ApplicationException that carries the method name and
' keeps the original as the inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsRalbetoDbFreightCompany



#Region "Update Methods"

  ''' <summary>
  ''' Public Database Method For Updating One Row In Table "FreightCompany"
  ''' </summary>
  ''' <param name="scConnection">SqlClient.SqlConnection For Database Access</param>
  ''' <param name="intFreightCompanyID">Integer ~ Value of Key FreightCompanyID</param>
  ''' <param name="aspParams">SqlParameter() For Database Access</param>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intFreightCompanyID As Integer, ByVal ParamArray aspParams() As SqlParameter)
    ' Runs without a transaction, so the connection must already be open and must have no pending
    ' local transaction, because SqlClient refuses to run a command whose Transaction is unset
    ' while one is open. Transacted callers use the overload that takes stTransaction.
    Dim strSql As String
    Dim arlParamList As New List(Of String)

    Try
      ' Each parameter name becomes both the column and its placeholder. For example,
      ' @FreightCompanyDescription and @FreightCompanyActive give "[FreightCompanyDescription] =
      ' @FreightCompanyDescription, [FreightCompanyActive] = @FreightCompanyActive". At least one
      ' parameter is required; with none the SET list is empty and the server rejects the
      ' statement.
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          ' This is thrown inside the Try, so the generic handler below rewraps it, and callers
          ' see the Update prefix followed by this message.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Else
          ' TrimStart removes every leading '@', so the rest of the name must match an existing
          ' FreightCompany column or the server rejects the statement.
          arlParamList.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
        End If
      Next
      ' The key is bound separately below, so aspParams must not also carry @FreightCompanyID; a
      ' second parameter with that name makes the server reject the batch, so the key cannot be
      ' changed through this overload.
      strSql = "UPDATE [FreightCompany] SET " & String.Join(", ", arlParamList.ToArray) & " WHERE [FreightCompanyID] = @FreightCompanyID"

      Using cmdToExecute As New SqlCommand(strSql, scConnection)
        ' A 15-second limit, the same one every method here uses; a slower statement raises a
        ' timeout SqlException that the handler wraps.
        cmdToExecute.CommandTimeout = 15
        cmdToExecute.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = intFreightCompanyID
        ' The caller's parameters are bound after the key and match the placeholders generated
        ' above; their values and types pass through unchanged.
        cmdToExecute.Parameters.AddRange(aspParams)
        ' The affected-row count is discarded, so an ID that matches no row finishes without any
        ' error.
        cmdToExecute.ExecuteNonQuery()
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not reported as a database error; without
      ' this clause the generic handler below would wrap it.
      Throw

    Catch ex As Exception
      ' The original exception stays as InnerException, so callers that need the SqlException
      ' number must look there.
      Throw New ApplicationException("clsRalbetoDbFreightCompany.Update: Error updating record in table ""FreightCompany"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Public Database Method For Updating One Row In Table "FreightCompany"
  ''' </summary>
  ''' <param name="scConnection">SqlClient.SqlConnection For Database Access</param>
  ''' <param name="stTransaction">SqlClient.SqlTransaction For Transacted Database Access</param>
  ''' <param name="intFreightCompanyID">Integer ~ Value of Key FreightCompanyID</param>
  ''' <param name="strFreightCompanyDescription">String ~ Value of FreightCompanyDescription</param>
  ''' <param name="blnFreightCompanyActive">Boolean ~ Value of FreightCompanyActive</param>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intFreightCompanyID As Integer, ByVal strFreightCompanyDescription As String, ByVal blnFreightCompanyActive As Boolean)
    ' Enlists in the caller's transaction. stTransaction must belong to scConnection, the
    ' connection must be open, and Nothing is accepted only when the connection has no pending
    ' transaction.
    Dim strSql As String

    Try
      ' Unlike the ParamArray overloads, this always writes both data columns, so callers must
      ' also pass the current value of any field they are not changing.
      strSql = "UPDATE [FreightCompany] SET [FreightCompanyDescription] = @FreightCompanyDescription, [FreightCompanyActive] = @FreightCompanyActive WHERE [FreightCompanyID] = @FreightCompanyID"
      Using cmdToExecute As SqlCommand = scConnection.CreateCommand
        cmdToExecute.CommandText = strSql
        cmdToExecute.CommandTimeout = 15
        cmdToExecute.Transaction = stTransaction
        cmdToExecute.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = intFreightCompanyID
        cmdToExecute.Parameters.Add("@FreightCompanyDescription", SqlDbType.VarChar).Value = strFreightCompanyDescription
        ' The Boolean maps to a Bit, so True is stored as 1 and False as 0.
        cmdToExecute.Parameters.Add("@FreightCompanyActive", SqlDbType.Bit).Value = blnFreightCompanyActive
        cmdToExecute.ExecuteNonQuery()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbFreightCompany.Update: Error updating record in table ""FreightCompany"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Public Database Method For Updating One Row In Table "FreightCompany"
  ''' </summary>
  ''' <param name="scConnection">SqlClient.SqlConnection For Database Access</param>
  ''' <param name="stTransaction">SqlClient.SqlTransaction For Transacted Database Access</param>
  ''' <param name="drRow">clsRalbetoDrFreightCompany ~ Data Row To Be Updated</param>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
   ByVal drRow As clsRalbetoDrFreightCompany)
    ' Writes the row's current values back by key inside the caller's transaction. This code
    ' neither checks nor changes the row's RowState, so accepting the changes is left to the
    ' caller.
    Dim strSql As String
    'Construct SQL Statement
    Try
      strSql = "UPDATE [FreightCompany] SET [FreightCompanyDescription] = @FreightCompanyDescription, [FreightCompanyActive] = @FreightCompanyActive WHERE [FreightCompanyID] = @FreightCompanyID"

      'Execute SQL Statement
      Using cmdToExecute As SqlCommand = scConnection.CreateCommand
        cmdToExecute.CommandText = strSql
        cmdToExecute.CommandTimeout = 15
        cmdToExecute.Transaction = stTransaction
        ' The default indexer returns current values, so if the key itself was edited in drRow,
        ' the WHERE clause matches the new key rather than the old one.
        cmdToExecute.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = drRow(FieldNameFreightCompanyID)
        cmdToExecute.Parameters.Add("@FreightCompanyDescription", SqlDbType.VarChar).Value = drRow(FieldNameFreightCompanyDescription)
        ' The values arrive as Object, so a DBNull in the row is sent to the server as SQL NULL.
        cmdToExecute.Parameters.Add("@FreightCompanyActive", SqlDbType.Bit).Value = drRow(FieldNameFreightCompanyActive)
        cmdToExecute.ExecuteNonQuery()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbFreightCompany.Update: Error updating record in table ""FreightCompany"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Public Database Method For Updating One Row In Table "FreightCompany"
  ''' </summary>
  ''' <param name="scConnection">SqlClient.SqlConnection For Database Access</param>
  ''' <param name="stTransaction">SqlClient.SqlTransaction For Transacted Database Access</param>
  ''' <param name="intFreightCompanyID">Integer ~ Value of Key FreightCompanyID</param>
  ''' <param name="aspParams">SqlParameter() For Database Access</param>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intFreightCompanyID As Integer, ByVal ParamArray aspParams() As SqlParameter)
    ' Builds the same SET list as the ParamArray overload without a transaction, but creates the
    ' command from scConnection and enlists it in stTransaction, so the update commits or rolls
    ' back with the caller's other work.
    Dim strSql As String
    Dim arlParamList As New List(Of String)

    Try
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Else
          ' As in the untransacted overload, the name without its leading '@' must be a
          ' FreightCompany column, and @FreightCompanyID must not be among these parameters.
          arlParamList.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
        End If
      Next
      strSql = "UPDATE [FreightCompany] SET " & String.Join(", ", arlParamList.ToArray) & " WHERE [FreightCompanyID] = @FreightCompanyID"

      'Execute SQL Statement
      Using cmdToExecute As SqlCommand = scConnection.CreateCommand
        cmdToExecute.CommandText = strSql
        cmdToExecute.CommandTimeout = 15
        cmdToExecute.Transaction = stTransaction
        ' The key is added first and the caller's parameters follow, so the two sets of
        ' placeholders in the statement are all bound.
        cmdToExecute.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = intFreightCompanyID
        cmdToExecute.Parameters.AddRange(aspParams)
        cmdToExecute.ExecuteNonQuery()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbFreightCompany.Update: Error updating record in table ""FreightCompany"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region "Select Methods"

  ''' <summary>
  ''' Public Database Method For Returning One Row From Table "FreightCompany"
  ''' </summary>
  ''' <returns>clsRalbetoDrFreightCompany ~ Data Row</returns>
  Friend Shared Function GetDataRow() As clsRalbetoDrFreightCompany
    ' It stays Nothing when the query returns no rows, and that is what callers receive.
    Dim drData As clsRalbetoDrFreightCompany = Nothing
    Dim strSql As String

    Try

      ' There is no WHERE or ORDER BY, so the whole table is read and the row returned is
      ' whichever one the server sends first; the rest are discarded.
      strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

      ' Opens a fresh connection rather than taking one from the caller, so this read runs outside
      ' any transaction the caller holds elsewhere.
      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using cmdSelect As New SqlCommand(strSql, scConnection)
          cmdSelect.CommandTimeout = 15

          Using daSelect As New SqlDataAdapter(cmdSelect)
            Using dtTable As New clsRalbetoDtFreightCompany

              daSelect.Fill(dtTable)

              If (dtTable.Rows.Count > 0) Then
                ' The DirectCast depends on clsRalbetoDtFreightCompany producing
                ' clsRalbetoDrFreightCompany rows; any other row type raises InvalidCastException,
                ' which the handler wraps.
                drData = DirectCast(dtTable.Rows(0), clsRalbetoDrFreightCompany)
              End If
            End Using
          End Using
        End Using

        ' This line runs only on success; when an exception occurs, End Using still disposes the
        ' connection and so closes it.
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataRow: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)
    End Try

    Return drData
  End Function

  ''' <summary>
  ''' Public Database Method For Returning One Row From Table "FreightCompany"
  ''' </summary>
  ''' <param name="aspParams">SqlParameter() For Database Access</param>
  ''' <returns>clsRalbetoDrFreightCompany ~ Data Row</returns>
  Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrFreightCompany
    Dim drData As clsRalbetoDrFreightCompany = Nothing
    Dim strSql As String
    Dim arlParamList As New List(Of String)

    Try
      strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"
      ' Builds an equality filter from the parameter names, joined with AND. With no parameters
      ' there is no WHERE, so this behaves like the parameterless GetDataRow.
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Else
          ' Trim with the one-character array strips '@' from both ends, so @FreightCompanyActive
          ' becomes "[FreightCompanyActive] = @FreightCompanyActive".
          arlParamList.Add("[" & sp.ParameterName.Trim(CType("@", Char())) & "] = " & sp.ParameterName)
        End If
      Next
      If arlParamList.Count > 0 Then
        ' Join here is the VB Strings.Join. Two parameters give, for example, " WHERE
        ' [FreightCompanyID] = @FreightCompanyID AND [FreightCompanyActive] =
        ' @FreightCompanyActive".
        strSql &= " WHERE " & Join(arlParamList.ToArray, " AND ")
      End If

      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using cmdSelect As New SqlCommand(strSql, scConnection)
          cmdSelect.CommandTimeout = 15
          ' The same SqlParameter objects supply the values for the placeholders built from their
          ' names.
          cmdSelect.Parameters.AddRange(aspParams)
          Using daSelect As New SqlDataAdapter(cmdSelect)
            Using dtTable As New clsRalbetoDtFreightCompany

              daSelect.Fill(dtTable)

              If (dtTable.Rows.Count > 0) Then
                ' Only the first matching row is kept; any further matches are dropped without
                ' notice.
                drData = DirectCast(dtTable.Rows(0), clsRalbetoDrFreightCompany)
              End If
            End Using
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataRow: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)
    End Try

    Return drData
  End Function

  ''' <summary>
  ''' Public Database Method For Returning One Row From Table "FreightCompany"
  ''' </summary>
  ''' <param name="aspParams">SqlParameter() For Database Access</param>
  ''' <returns>clsRalbetoDrFreightCompany ~ Data Row</returns>
  Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrFreightCompany
    Dim drData As clsRalbetoDrFreightCompany = Nothing
    Dim strSql As String
    Dim arlParamList As New List(Of String)

    Try
      strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Else
          ' The test uses the runtime type of Value. A String becomes LIKE, so the caller supplies
          ' any wildcards, while Integer, Boolean, DBNull or Nothing use '='. For example,
          ' @FreightCompanyDescription = "Fast%" with @FreightCompanyActive = True gives
          ' "[FreightCompanyDescription] LIKE @FreightCompanyDescription AND
          ' [FreightCompanyActive] = @FreightCompanyActive".
          If TypeOf sp.Value Is String Then
            ' A string with no '%' or '_' still goes through LIKE, where it acts as a plain
            ' comparison.
            arlParamList.Add("[" & sp.ParameterName.Trim(CType("@", Char())) & "] LIKE " & sp.ParameterName)
          Else
            arlParamList.Add("[" & sp.ParameterName.Trim(CType("@", Char())) & "] = " & sp.ParameterName)
          End If
        End If
      Next
      If arlParamList.Count > 0 Then
        strSql &= " WHERE " & Join(arlParamList.ToArray, " AND ")
      End If

      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using cmdSelect As New SqlCommand(strSql, scConnection)
          cmdSelect.CommandTimeout = 15
          cmdSelect.Parameters.AddRange(aspParams)
          Using daSelect As New SqlDataAdapter(cmdSelect)
            Using dtTable As New clsRalbetoDtFreightCompany

              daSelect.Fill(dtTable)

              If (dtTable.Rows.Count > 0) Then
                ' As in GetDataRow, only the first match is returned, and Nothing is returned when
                ' there is no match.
                drData = DirectCast(dtTable.Rows(0), clsRalbetoDrFreightCompany)
              End If
            End Using
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataRow: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)
    End Try

    Return drData
  End Function

  ''' <summary>
  ''' Public Database Method For Returning One Row From Table "FreightCompany"
  ''' </summary>
  ''' <param name="intFreightCompanyID">Integer ~ Value Of Key FreightCompanyID</param>
  ''' <returns>clsRalbetoDrFreightCompany ~ Data Row</returns>
  Friend Shared Function GetDataRow(ByVal intFreightCompanyID As Integer) As clsRalbetoDrFreightCompany
    Dim drData As clsRalbetoDrFreightCompany = Nothing
    Dim strSql As String

    Try

      ' Filters on the key, so Nothing comes back only when no row has that ID.
      strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] WHERE [FreightCompanyID] = @FreightCompanyID"

      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using cmdSelect As New SqlCommand(strSql, scConnection)
          cmdSelect.CommandTimeout = 15

          ' AddWithValue infers SqlDbType.Int from the Integer argument, which matches the
          ' explicit Int that the Update methods use.
          cmdSelect.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

          Using daSelect As New SqlDataAdapter(cmdSelect)
            Using dtTable As New clsRalbetoDtFreightCompany

              daSelect.Fill(dtTable)

              If (dtTable.Rows.Count > 0) Then
                drData = DirectCast(dtTable.Rows(0), clsRalbetoDrFreightCompany)
              End If
            End Using
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataRow: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)
    End Try

    Return drData
  End Function

  ''' <summary>
  ''' Public Database Method For Returning All Rows From Table "FreightCompany"
  ''' </summary>
  ''' <returns>clsRalbetoDtFreightCompany ~ Data Table</returns>
  Friend Shared Function GetDataTable() As clsRalbetoDtFreightCompany
    ' This stays unassigned until the table is created below; Return is reached only after that,
    ' because every failure path leaves by Throw.
    Dim dtData As clsRalbetoDtFreightCompany
    Dim strSql As String

    Try
      strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using cmdSelect As New SqlCommand(strSql, scConnection)
          cmdSelect.CommandTimeout = 15

          Using daSelect As New SqlDataAdapter(cmdSelect)
            ' The table is created outside a Using because it is handed to the caller, who then
            ' owns it.
            dtData = New clsRalbetoDtFreightCompany
            ' Fill adds every row; an empty FreightCompany table yields an empty
            ' clsRalbetoDtFreightCompany, never Nothing.
            daSelect.Fill(dtData)
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

  ''' <summary>
  ''' Public Database Method For Returning All Rows From Table "FreightCompany" With Sort Order
  ''' </summary>
  ''' <param name="strOrderBy">String For Order By Clause</param>
  ''' <returns>clsRalbetoDtFreightCompany ~ Data Table</returns>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtFreightCompany
    ' ORDER BY text cannot be bound as a SqlParameter, so it is checked against
    ' SortListOrBlankPattern before it is concatenated into the statement.
    Dim dtData As clsRalbetoDtFreightCompany
    Dim strSql As String

    Try
      ' Only column names, each with an optional ASC or DESC, pass. For example,
      ' "[FreightCompanyDescription] DESC, FreightCompanyID" is accepted, while a semicolon,
      ' quote, hyphen or parenthesis is rejected.
      If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
        ' This is raised inside the Try, so callers receive it wrapped, with the GetDataTable
        ' prefix in front of this message.
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
      ' Nothing skips the check and an empty string matches it.
      strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using cmdSelect As New SqlCommand(strSql, scConnection)
          cmdSelect.CommandTimeout = 15

          Using daSelect As New SqlDataAdapter(cmdSelect)
            dtData = New clsRalbetoDtFreightCompany
            ' Rows arrive in the order produced by the ORDER BY term built above.
            daSelect.Fill(dtData)
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

  ''' <summary>
  ''' Public Database Method For Returning All Rows From Table "FreightCompany" With WHERE Clause
  ''' </summary>
  ''' <param name="aspParams">SqlParameter() For Database Access</param>
  ''' <returns>clsRalbetoDtFreightCompany ~ Data Table</returns>
  Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtFreightCompany
    ' Returns every row that matches all parameters by equality, which may be zero rows. With no
    ' parameters it returns the whole table, like the parameterless overload.
    Dim dtData As clsRalbetoDtFreightCompany
    Dim strSql As String
    Dim arlParamList As New List(Of String)

    Try
      strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Else
          ' The same name-to-column rule as GetDataRow: '@' is trimmed from both ends and the rest
          ' must be a FreightCompany column.
          arlParamList.Add("[" & sp.ParameterName.Trim(CType("@", Char())) & "] = " & sp.ParameterName)
        End If
      Next
      If arlParamList.Count > 0 Then
        strSql &= " WHERE " & Join(arlParamList.ToArray, " AND ")
      End If

      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using cmdSelect As New SqlCommand(strSql, scConnection)
          cmdSelect.CommandTimeout = 15
          ' The parameters are bound here after the WHERE text has been built from their names, so
          ' each placeholder has a value.
          cmdSelect.Parameters.AddRange(aspParams)
          Using daSelect As New SqlDataAdapter(cmdSelect)
            dtData = New clsRalbetoDtFreightCompany
            daSelect.Fill(dtData)
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

  ''' <summary>
  ''' Public Database Method For Returning All Rows From Table "FreightCompany" With WHERE Clause And Sort Order
  ''' </summary>
  ''' <param name="strOrderBy">String For Order By Clause</param>
  ''' <param name="aspParams">SqlParameter() For Database Access</param>
  ''' <returns>clsRalbetoDtFreightCompany ~ Data Table</returns>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtFreightCompany
    ' The WHERE clause is built before ORDER BY so the clauses appear in the order SQL requires. A
    ' bad parameter name is reported before a bad sort string.
    Dim dtData As clsRalbetoDtFreightCompany
    Dim strSql As String
    Dim arlParamList As New List(Of String)

    Try
      strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Else
          arlParamList.Add("[" & sp.ParameterName.Trim(CType("@", Char())) & "] = " & sp.ParameterName)
        End If
      Next
      If arlParamList.Count > 0 Then
        strSql &= " WHERE " & Join(arlParamList.ToArray, " AND ")
      End If
      ' The sort is checked after the filter text is built but before any connection opens, so a
      ' rejected sort never reaches the database.
      If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
      ' The ORDER BY follows the optional WHERE, for example " WHERE [FreightCompanyActive] =
      ' @FreightCompanyActive ORDER BY " and then the OrderByTerm result.
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using cmdSelect As New SqlCommand(strSql, scConnection)
          cmdSelect.CommandTimeout = 15
          ' Only the filter values are bound; the sort text is part of the SQL itself.
          cmdSelect.Parameters.AddRange(aspParams)
          Using daSelect As New SqlDataAdapter(cmdSelect)
            dtData = New clsRalbetoDtFreightCompany
            daSelect.Fill(dtData)
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

  ''' <summary>
  ''' Public Database Method For Returning All Rows From Table "FreightCompany" With WHERE Clause
  ''' </summary>
  ''' <param name="aspParams">SqlParameter() For Database Access</param>
  ''' <returns>clsRalbetoDtFreightCompany ~ Data Table</returns>
  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtFreightCompany
    ' Mixes equality and LIKE tests as GetDataRowLike does, but returns every matching row instead
    ' of the first one.
    Dim dtData As clsRalbetoDtFreightCompany
    Dim strSql As String
    Dim arlParamList As New List(Of String)

    Try
      strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Else
          ' A DBNull value is not a String, so it produces an '=' test rather than LIKE.
          If TypeOf sp.Value Is String Then
            arlParamList.Add("[" & sp.ParameterName.Trim(CType("@", Char())) & "] LIKE " & sp.ParameterName)
          Else
            arlParamList.Add("[" & sp.ParameterName.Trim(CType("@", Char())) & "] = " & sp.ParameterName)
          End If
        End If
      Next
      If arlParamList.Count > 0 Then
        strSql &= " WHERE " & Join(arlParamList.ToArray, " AND ")
      End If

      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using cmdSelect As New SqlCommand(strSql, scConnection)
          cmdSelect.CommandTimeout = 15
          cmdSelect.Parameters.AddRange(aspParams)
          Using daSelect As New SqlDataAdapter(cmdSelect)
            dtData = New clsRalbetoDtFreightCompany
            ' This overload adds no ORDER BY, so rows come back in whatever order the server
            ' chooses.
            daSelect.Fill(dtData)
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

  ''' <summary>
  ''' Public Database Method For Returning All Rows From Table "FreightCompany" With WHERE Clause And Sort Order
  ''' </summary>
  ''' <param name="strOrderBy">String For Order By Clause</param>
  ''' <param name="aspParams">SqlParameter() For Database Access</param>
  ''' <returns>clsRalbetoDtFreightCompany ~ Data Table</returns>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtFreightCompany
    ' Applies the filter rules of GetDataTableLike together with the sort handling of
    ' GetDataTableSort.
    Dim dtData As clsRalbetoDtFreightCompany
    Dim strSql As String
    Dim arlParamList As New List(Of String)

    Try
      strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Else
          ' A String value selects LIKE and anything else selects '=', the same choice
          ' GetDataTableLike makes.
          If TypeOf sp.Value Is String Then
            arlParamList.Add("[" & sp.ParameterName.Trim(CType("@", Char())) & "] LIKE " & sp.ParameterName)
          Else
            arlParamList.Add("[" & sp.ParameterName.Trim(CType("@", Char())) & "] = " & sp.ParameterName)
          End If
        End If
      Next
      If arlParamList.Count > 0 Then
        strSql &= " WHERE " & Join(arlParamList.ToArray, " AND ")
      End If
      ' Same column-list rule as GetDataTableSort; Nothing and empty strings pass here too.
      If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
      ' This is appended after any WHERE text, for example " WHERE [FreightCompanyDescription]
      ' LIKE @FreightCompanyDescription ORDER BY " and then the OrderByTerm result.
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using cmdSelect As New SqlCommand(strSql, scConnection)
          cmdSelect.CommandTimeout = 15
          ' The bound parameters cover only the WHERE placeholders; the sort is literal SQL text.
          cmdSelect.Parameters.AddRange(aspParams)
          Using daSelect As New SqlDataAdapter(cmdSelect)
            dtData = New clsRalbetoDtFreightCompany
            daSelect.Fill(dtData)
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

  ''' <summary>
  ''' Public Database Method For Returning All Rows From Table "FreightCompany" For One Key Value
  ''' </summary>
  ''' <param name="intFreightCompanyID">Integer ~ Value Of Key FreightCompanyID</param>
  ''' <returns>clsRalbetoDtFreightCompany ~ Data Table</returns>
  Friend Shared Function GetDataTable(ByVal intFreightCompanyID As Integer) As clsRalbetoDtFreightCompany
    ' Uses the same key filter as GetDataRow(Integer) but returns a table, so an unknown ID gives
    ' an empty table instead of Nothing.
    Dim dtData As clsRalbetoDtFreightCompany
    Dim strSql As String

    Try
      strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] WHERE [FreightCompanyID] = @FreightCompanyID"

      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using cmdSelect As New SqlCommand(strSql, scConnection)
          cmdSelect.CommandTimeout = 15
          ' AddWithValue infers Int from the Integer argument, as in GetDataRow(Integer).
          cmdSelect.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

          Using daSelect As New SqlDataAdapter(cmdSelect)
            dtData = New clsRalbetoDtFreightCompany
            ' Every row with this key is loaded; the caller owns the returned table.
            daSelect.Fill(dtData)
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

#End Region

End Class
