Imports System.Data.SqlClient

Imports PlantControlSystemManager.clsRalbetoDbPackSize

Partial Friend NotInheritable Class clsRalbetoDbPackSize

#Region "Public Module Level Methods - Get data from table"

#Region "Public Get Record Generated Sub"

  ''' <summary>
  ''' Function to return values from PackSize record.
  ''' </summary>
  ''' <param name="scConnection">Required. Sql connection to database.</param>
  ''' <param name="aspParams">Optional. SqlParameters to filter query.  Must have parameter name
  '''     filtered on exactly matching data column name in table.  Comparisons are for equality
  '''     and combined with AND logic.</param>
  ''' <returns>clsRalbetoDsPackSize: rows of PackSize table.</returns>
  ''' <remarks>Uses dynamic sql query to provide overload for any data column combination.
  '''     Check value in DataRow for DbNull and handle.  Must use reference to clsRalbetoDsPackSize
  '''     to access.
  ''' </remarks>
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                   ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsPackSize
    ' This overload builds its command without a transaction, so it suits a connection with no
    ' open transaction. The overloads that take stTransaction enlist in one.
    Dim dsData As clsRalbetoDsPackSize

    Try
      Dim strSQL As String
      Dim aspParam As SqlParameter
      Dim alstrWhere As New List(Of String)

      ' Base SQL statement
      strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

      ' An empty ParamArray adds no WHERE clause, so every PackSize row is returned. Each
      ' parameter name also serves as the column name it filters. For example, "@PackSizeEnabled"
      ' becomes "[PackSizeEnabled] = @PackSizeEnabled", and several parameters are joined with
      ' AND.
      For Each aspParam In aspParams
        ' Make sure all assigned parameters (SqlParameter objects) in code have required "@" prepended to name.
        If Not aspParam.ParameterName.StartsWith("@") Then
          ' The leading "@" is checked before the name is used as a column. A name without it
          ' would make an unbound variable in the SQL text, so it is rejected here with a clear
          ' message.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If

        ' Trim strips "@" from both ends of the name to form the bracketed column. For example,
        ' "@PackSizeID" gives "[PackSizeID]". The untrimmed name stays on the right side, so it
        ' binds to the same SqlParameter.
        alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
      Next aspParam

      ' Take assembed list of WHERE clauses, join them on " AND ", and append to SQL statement
      If alstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

      Using cmdCommand As New SqlCommand(strSQL, scConnection)
        ' The timeout is 15 seconds. A query that runs longer raises a SqlException, which the
        ' catch below wraps in an ApplicationException.
        cmdCommand.CommandTimeout = 15
        ' The caller's own SqlParameter objects are attached to this command. ADO.NET lets a
        ' SqlParameter belong to only one parameter collection at a time, so pass fresh instances
        ' on each call.
        cmdCommand.Parameters.AddRange(aspParams)

        Using sdaData As New SqlDataAdapter(cmdCommand)
          ' Retrieve data
          dsData = New clsRalbetoDsPackSize
          ' Fill opens the connection if it is closed and closes it again afterwards. An already
          ' open connection is left open. The rows are loaded into the data set's "PackSize"
          ' table.
          sdaData.Fill(dsData, "PackSize")
        End Using
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' All other failures, including a bad parameter name or a SQL error, reach the caller as an
      ' ApplicationException. The original exception is kept as InnerException.
      Throw New ApplicationException("clsRalbetoDbPackSize.GetRecord: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
    End Try

    ' dsData is always assigned here, because every failure path above throws before reaching this
    ' line.
    Return dsData
  End Function ' GetRecord

#End Region ' Get Record Generated Sub

#Region "Public Get Record Generated Sub Like"

  ''' <summary>
  ''' Function to return values from PackSize record.
  ''' </summary>
  ''' <param name="scConnection">Required. Sql connection to database.</param>
  ''' <param name="aspParams">Optional. SqlParameters to filter query.  Must have parameter name
  '''     filtered on exactly matching data column name in table.  Comparisons are for equality
  '''     and combined with AND logic.</param>
  ''' <returns>clsRalbetoDsPackSize: rows of PackSize table.</returns>
  ''' <remarks>Uses dynamic sql query to provide overload for any data column combination.
  '''     Check value in DataRow for DbNull and handle.  Must use reference to clsRalbetoDsPackSize
  '''     to access.
  ''' </remarks>
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                           ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsPackSize
    ' This method matches GetRecord, except that string values are compared with LIKE instead of
    ' "=". It also runs without a transaction.
    Dim dsData As clsRalbetoDsPackSize

    Try
      Dim strSQL As String
      Dim aspParam As SqlParameter
      Dim alstrWhere As New List(Of String)


      ' Base SQL statement
      strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

      For Each aspParam In aspParams
        ' Make sure all assigned parameters (SqlParameter objects) in code have required "@" prepended to name.
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If

        ' Only a String value switches the comparison to LIKE. Int32, Boolean, DBNull and Nothing
        ' values fall through to "=". The caller supplies the wildcards in the value itself. For
        ' example, "Box%" matches every description that starts with "Box". A string with no "%"
        ' or "_" behaves like an equality test.
        If TypeOf (aspParam.Value) Is String Then
          alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
        Else
          alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        End If
      Next aspParam

      ' Take assembed list of WHERE clauses, join them on " AND ", and append to SQL statement
      If alstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

      Using cmdCommand As New SqlCommand(strSQL, scConnection)
        cmdCommand.CommandTimeout = 15
        cmdCommand.Parameters.AddRange(aspParams)

        Using sdaData As New SqlDataAdapter(cmdCommand)
          ' Retrieve data
          dsData = New clsRalbetoDsPackSize
          ' The filled table is named "PackSize", the same as in GetRecord, so callers can read
          ' both results the same way.
          sdaData.Fill(dsData, "PackSize")
        End Using
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetRecord: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
    End Try

    Return dsData
  End Function ' GetRecordLike

#End Region ' Get Record Generated Sub Like

#Region "Public Method - Return clsRalbetoDrPackSize object"

  ''' <summary>
  ''' Function to return a view of table from database.
  ''' </summary>
  ''' <param name="scConnection">Required. Sql connection to database.</param>
  ''' <param name="stTransaction">Active SqlClient transaction object.</param>
  '''  <returns>clsRalbetoDrPackSize object.  Check DataRow for DbNull and handle.</returns>
  ''' <remarks>Must use reference to clsRalbetoDbPackSize.clsRalbetoDr to access.</remarks>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction) As clsRalbetoDrPackSize
    ' There is no WHERE clause and no ORDER BY, so "first row" means whichever row SQL Server
    ' returns first. That row is not a defined one.
    Try
      ' Base SQL statement
      Dim strSQL As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

      ' Passing stTransaction enlists the read in the caller's transaction. The transaction must
      ' belong to scConnection.
      Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15

        Using sdaData As New SqlDataAdapter(cmdCommand)
          Using dtTable As New clsRalbetoDtPackSize
            sdaData.Fill(dtTable)

            ' An empty table returns Nothing rather than an empty row, so callers must test for
            ' Nothing before reading fields.
            If (dtTable.Rows.Count > 0) Then Return DirectCast(dtTable.Rows(0), clsRalbetoDrPackSize) _
            Else Return Nothing
          End Using
        End Using
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataRow: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
    End Try
  End Function  ' GetDataRow

#End Region ' Public Function - Return clsRalbetoDrPackSize object

#Region "Public Get Data Row Generated Sub "

  ''' <summary>
  ''' Function to return a view of table from database.
  ''' </summary>
  ''' <param name="scConnection">Required. Sql connection to database.</param>
  ''' <param name="stTransaction">Active SqlClient transaction object.</param>
  ''' <param name="aspParams">Optional. SqlParameters to filter query.  Must have parameter name
  '''     filtered on exactly matching data column name in table.  Comparisons are for equality
  '''     and combined with AND logic.</param>
  '''  <returns>clsRalbetoDrPackSize object.  Check DataRow for DbNull and handle.</returns>
  ''' <remarks>Uses dynamic sql query to provide overload for any data column combination.
  '''     Must use reference to clsRalbetoDbPackSize.clsRalbetoDr to access.
  ''' </remarks>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrPackSize
    ' The WHERE clause is built the same way as in GetRecord, using "=" only. When several rows
    ' match, only the first one returned is kept, and without an ORDER BY that row is not a fixed
    ' one.
    Try
      Dim strSQL As String
      Dim aspParam As SqlParameter
      Dim alstrWhere As New List(Of String)

      ' Base SQL statement
      strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

      For Each aspParam In aspParams
        ' Make sure all assigned parameters (SqlParameter objects) in code have required "@" prepended to name.
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If

        ' Each parameter becomes one equality term. For example, @PackSizeEnabled = True gives
        ' "[PackSizeEnabled] = @PackSizeEnabled".
        alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
      Next aspParam

      ' Take assembed list of WHERE clauses, join them on " AND ", and append to SQL statement
      If alstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

      Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15
        cmdCommand.Parameters.AddRange(aspParams)

        Using sdaData As New SqlDataAdapter(cmdCommand)
          Using dtTable As New clsRalbetoDtPackSize
            sdaData.Fill(dtTable)

            ' If no row matches the filters, the result is Nothing.
            If (dtTable.Rows.Count > 0) Then Return DirectCast(dtTable.Rows(0), clsRalbetoDrPackSize) _
            Else Return Nothing
          End Using
        End Using
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataRow: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
    End Try
  End Function  ' GetDataRow

#End Region ' Get Data Table Generated Sub With Parameters

#Region "Public Get Data Row Generated Sub Like"

  ''' <summary>
  ''' Function to return a view of table from database.
  ''' </summary>
  ''' <param name="scConnection">Required. Sql connection to database.</param>
  ''' <param name="stTransaction">Active SqlClient transaction object.</param>
  ''' <param name="aspParams">Optional. SqlParameters to filter query.  Must have parameter name
  '''     filtered on exactly matching data column name in table.  Comparisons are for equality
  '''     and combined with AND logic.</param>
  '''  <returns>clsRalbetoDrPackSize object.  Check DataRow for DbNull and handle.</returns>
  ''' <remarks>Uses dynamic sql query to provide overload for any data column combination.
  '''     Must use reference to clsRalbetoDbPackSize.clsRalbetoDr to access.
  ''' </remarks>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                             ByVal stTransaction As SqlTransaction, _
                                             ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrPackSize
    ' This method combines the row-returning form of GetDataRow with GetRecordLike's rule: String
    ' values are compared with LIKE and all other values with "=".
    Try
      Dim strSQL As String
      Dim aspParam As SqlParameter
      Dim alstrWhere As New List(Of String)

      ' Base SQL statement
      strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

      For Each aspParam In aspParams
        ' Make sure all assigned parameters (SqlParameter objects) in code have required "@" prepended to name.
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If

        ' A pattern such as "%Bulk%" can match many rows, but only the first one returned is
        ' handed back.
        If TypeOf (aspParam.Value) Is String Then
          alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
        Else
          alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        End If
      Next aspParam

      ' Take assembed list of WHERE clauses, join them on " AND ", and append to SQL statement
      If alstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

      Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15
        cmdCommand.Parameters.AddRange(aspParams)

        Using sdaData As New SqlDataAdapter(cmdCommand)
          Using dtTable As New clsRalbetoDtPackSize
            sdaData.Fill(dtTable)

            ' The result is Nothing when the pattern matches no rows.
            If (dtTable.Rows.Count > 0) Then Return DirectCast(dtTable.Rows(0), clsRalbetoDrPackSize) _
            Else Return Nothing
          End Using
        End Using
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataRow: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
    End Try
  End Function  ' GetDataRowLike

#End Region ' Get Data Table Generated Sub With Parameters Like

#Region "Public Get Data Row Generated Function By Key(s)"


#Region "Public Get Data Row Generated Sub for ""PackSizeID"""

  ''' <summary>
  ''' Function to return a view of table from database.
  ''' </summary>
  ''' <param name="scConnection">Required. Sql connection to database.</param>
  ''' <param name="stTransaction">Active Sql transaction object.</param>
  ''' <param name="intPackSizeID">Value to use with ""PackSizeID""</param>
  '''  <returns>clsRalbetoDrPackSize object.  Check DataRow for DbNull and handle.</returns>
  ''' <remarks>Must use reference to clsRalbetoDbPackSize.clsRalbetoDr to access.
  ''' </remarks>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal intPackSizeID As Int32) As clsRalbetoDrPackSize
    ' This is the key lookup. The ID is bound as a parameter and is not written into the SQL text.
    Try
      ' Base SQL statement
      Dim strSQL As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize] WHERE [PackSizeID] = @PackSizeID"

      Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15
        ' AddWithValue infers the SQL type from the Int32 argument, so the comparison is made
        ' against an int parameter.
        cmdCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)

        Using sdaData As New SqlDataAdapter(cmdCommand)
          Using dtTable As New clsRalbetoDtPackSize
            sdaData.Fill(dtTable)

            ' If no row has this PackSizeID, the result is Nothing.
            If (dtTable.Rows.Count > 0) Then Return DirectCast(dtTable.Rows(0), clsRalbetoDrPackSize) _
            Else Return Nothing
          End Using
        End Using
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataRow: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
    End Try
  End Function

#End Region ' Get mode

#End Region 'Get Data Table Generated Function By Key(s)

#Region "Public Method - Get Data Table"

  ''' <summary>
  ''' Function to return a view of table from database.
  ''' </summary>
  ''' <param name="scConnection">Required. Sql connection to database.</param>
  ''' <param name="stTransaction">Active SqlClient transaction object.</param>
  ''' <returns>clsRalbetoDtPackSize DataTable.  Check DataRow for DbNull and handle.</returns>
  ''' <remarks>Must use reference to clsRalbetoDbPackSize.clsRalbetoDr to access.</remarks>
  Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                      ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsRalbetoDtPackSize
    ' Unlike the GetDataRow overloads, this one returns the whole table. The table is empty rather
    ' than Nothing when there are no rows.
    Dim dtData As clsRalbetoDtPackSize

    Try
      ' Base SQL statement
      Dim strSQL As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

      ' The command runs inside stTransaction, so it reads what the caller's transaction can see.
      Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15

        Using sdaData As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          dtData = New clsRalbetoDtPackSize
          ' Fill loads straight into the typed table. No table name is needed, unlike the data set
          ' overloads.
          sdaData.Fill(dtData)
        End Using
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function  ' GetDataTable

#End Region ' Public Method - Return clsRalbetoDtPackSize object

#Region "Public Get Data Table Generated Sub Sort"

  ''' <summary>
  ''' Function to return a view of table from database.
  ''' </summary>
  ''' <param name="strOrderBy">Order by specification.</param>
  '''  <returns>clsRalbetoDtPackSize DataTable.  Check DataRow for DbNull and handle.</returns>
  ''' <remarks>Must use reference to clsRalbetoDbPackSize.clsRalbetoDr to access.
  ''' </remarks>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                          ByVal stTransaction As SqlTransaction) As clsRalbetoDtPackSize
    ' strOrderBy is added to the SQL text as written. It must be a valid ORDER BY list of column
    ' names, for example "[PackSizeDescription] DESC, [PackSizeID]".
    Dim dtData As clsRalbetoDtPackSize

    Try
      ' Base SQL statement
      Dim strSQL As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize] ORDER BY " & OrderByTerm(strOrderBy)

      Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15

        Using sdaData As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          dtData = New clsRalbetoDtPackSize
          sdaData.Fill(dtData)
        End Using
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

#End Region ' Get Data Table Generated Sub Sort

#Region "Public Get Data Table Generated Sub With Parameters"

  ''' <summary>
  ''' Function to return a view of table from database.
  ''' </summary>
  ''' <param name="scConnection">Required. Sql connection to database.</param>
  ''' <param name="stTransaction">Active SqlClient transaction object.</param>
  ''' <param name="aspParams">Optional. SqlParameters to filter query.  Must have parameter name
  '''     filtered on exactly matching data column name in table.  Comparisons are for equality
  '''     and combined with AND logic.</param>
  '''  <returns>clsRalbetoDtPackSize DataTable.  Check DataRow for DbNull and handle.</returns>
  ''' <remarks>Uses dynamic sql query to provide overload for any data column combination.
  '''     Must use reference to clsRalbetoDbPackSize.clsRalbetoDr to access.
  ''' </remarks>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtPackSize
    ' Same filtering as GetRecord, but enlisted in stTransaction and returned as a table. With no
    ' parameters, the whole table is returned.
    Dim dtData As clsRalbetoDtPackSize

    Try
      Dim strSQL As String
      Dim aspParam As SqlParameter
      Dim alstrWhere As New List(Of String)

      ' Base SQL statement
      strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

      For Each aspParam In aspParams
        ' Make sure all assigned parameters (SqlParameter objects) in code have required "@" prepended to name.
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If

        ' All terms use "="; this overload never uses LIKE. A string value therefore has to match
        ' the column exactly.
        alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
      Next aspParam

      ' Take assembed list of WHERE clauses, join them on " AND ", and append to SQL statement
      If alstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

      Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15
        cmdCommand.Parameters.AddRange(aspParams)

        Using sdaData As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          dtData = New clsRalbetoDtPackSize
          sdaData.Fill(dtData)
        End Using
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function  ' GetDataTable

#End Region ' Get Data Table Generated Sub With Parameters

#Region "Public Get Data Table Generated Sub Sort With Parameters"

  ''' <summary>
  ''' Function to return a view of table from database.
  ''' </summary>
  ''' <param name="strOrderBy">Order by specification.</param>
  ''' <param name="scConnection">Required. Sql connection to database.</param>
  ''' <param name="stTransaction">Active SqlClient transaction object.</param>
  ''' <param name="aspParams">Optional. SqlParameters to filter query.  Must have parameter name
  '''     filtered on exactly matching data column name in table.  Comparisons are for equality
  '''     and combined with AND logic.</param>
  '''  <returns>clsRalbetoDtPackSize DataTable.  Check DataRow for DbNull and handle.</returns>
  ''' <remarks>Uses dynamic sql query to provide overload for any data column combination.
  '''     Must use reference to clsRalbetoDbPackSize.clsRalbetoDr to access.
  ''' </remarks>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtPackSize
    ' The filter is built as in GetDataTable and sorted by strOrderBy. With no parameters this
    ' reduces to GetDataTableSort.
    Dim dtData As clsRalbetoDtPackSize

    Try
      Dim strSQL As String
      Dim aspParam As SqlParameter
      Dim alstrWhere As New List(Of String)

      ' Base SQL statement
      strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

      For Each aspParam In aspParams
        ' Make sure all assigned parameters (SqlParameter objects) in code have required "@" prepended to name.
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If

        alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
      Next aspParam

      ' Take assembed list of WHERE clauses, join them on " AND ", and append to SQL statement
      If alstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

      ' ORDER BY is appended after the optional WHERE clause, because SQL requires WHERE to come
      ' first. Reordering these two steps would produce invalid SQL.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15
        ' These are the same caller-owned parameter objects. They stay attached to this command's
        ' collection after the call.
        cmdCommand.Parameters.AddRange(aspParams)

        Using sdaData As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          dtData = New clsRalbetoDtPackSize
          sdaData.Fill(dtData)
        End Using
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

#End Region ' Get Data Table Generated Sub Sort With Parameters

#Region "Public Get Data Table Generated Sub With Parameters Like"

  ''' <summary>
  ''' Function to return a view of table from database.
  ''' </summary>
  ''' <param name="scConnection">Required. Sql connection to database.</param>
  ''' <param name="stTransaction">Active SqlClient transaction object.</param>
  ''' <param name="aspParams">Optional. SqlParameters to filter query.  Must have parameter name
  '''     filtered on exactly matching data column name in table.  Comparisons are for equality
  '''     and combined with AND logic.</param>
  '''  <returns>clsRalbetoDtPackSize DataTable.  Check DataRow for DbNull and handle.</returns>
  ''' <remarks>Uses dynamic sql query to provide overload for any data column combination.
  '''     Must use reference to clsRalbetoDbPackSize.clsRalbetoDr to access.
  ''' </remarks>
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                             ByVal stTransaction As SqlTransaction, _
                                             ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtPackSize
    ' The filter is built as in GetRecordLike, but inside stTransaction, and the result is
    ' returned as a table.
    Dim dtData As clsRalbetoDtPackSize

    Try
      Dim strSQL As String
      Dim aspParam As SqlParameter
      Dim alstrWhere As New List(Of String)
      ' Base SQL statement
      strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

      For Each aspParam In aspParams
        ' Make sure all assigned parameters (SqlParameter objects) in code have required "@" prepended to name.
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If

        ' The comparison is chosen per parameter. A call can mix a LIKE on PackSizeDescription
        ' with "=" on PackSizeEnabled in one query.
        If TypeOf (aspParam.Value) Is String Then
          alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
        Else
          alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        End If
      Next aspParam

      ' Take assembed list of WHERE clauses, join them on " AND ", and append to SQL statement
      If alstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

      Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15
        cmdCommand.Parameters.AddRange(aspParams)

        Using sdaData As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          dtData = New clsRalbetoDtPackSize
          sdaData.Fill(dtData)
        End Using
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function  ' GetDataTableLike

#End Region ' Get Data Table Generated Sub With Parameters Like

#Region "Public Get Data Table Generated Sub With Parameters Like Sort"

  ''' <summary>
  ''' Function to return a view of table from database.
  ''' </summary>
  ''' <param name="strOrderBy">Order by specification.</param>
  ''' <param name="scConnection">Required. Sql connection to database.</param>
  ''' <param name="stTransaction">Active SqlClient transaction object.</param>
  ''' <param name="aspParams">Optional. SqlParameters to filter query.  Must have parameter name
  '''     filtered on exactly matching data column name in table.  Comparisons are for equality
  '''     and combined with AND logic.</param>
  '''  <returns>clsRalbetoDtPackSize DataTable.  Check DataRow for DbNull and handle.</returns>
  ''' <remarks>Uses dynamic sql query to provide overload for any data column combination.
  '''     Must use reference to clsRalbetoDbPackSize.clsRalbetoDr to access.
  ''' </remarks>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                       ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtPackSize
    ' This adds sorting to GetDataTableLike. The pattern filter comes first, then the ORDER BY.
    Dim dtData As clsRalbetoDtPackSize

    Try
      Dim strSQL As String
      Dim aspParam As SqlParameter
      Dim alstrWhere As New List(Of String)
      ' Base SQL statement
      strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

      For Each aspParam In aspParams
        ' Make sure all assigned parameters (SqlParameter objects) in code have required "@" prepended to name.
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If

        ' String values use LIKE, and everything else uses "=", exactly as in GetDataTableLike.
        If TypeOf (aspParam.Value) Is String Then
          alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
        Else
          alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        End If
      Next aspParam

      ' Take assembed list of WHERE clauses, join them on " AND ", and append to SQL statement
      If alstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")

      ' strOrderBy follows the WHERE clause. The empty and Nothing rules given for
      ' GetDataTableSort apply here too.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15
        cmdCommand.Parameters.AddRange(aspParams)

        Using sdaData As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          dtData = New clsRalbetoDtPackSize
          sdaData.Fill(dtData)
        End Using
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function  ' GetDataTableLikeSort

#End Region ' Get Data Table Generated Sub With Parameters Like Sort


#Region "Public Get Data Table Generated Sub for ""PackSizeID"""

  ''' <summary>
  ''' Function to return a view of table from database.
  ''' </summary>
  ''' <param name="scConnection">Required. Sql connection to database.</param>
  ''' <param name="stTransaction">Active Sql transaction object.</param>
  ''' <param name="intPackSizeID">Value to use with ""PackSizeID""</param>
  '''  <returns>clsRalbetoDtPackSize DataTable.  Check DataRow for DbNull and handle.</returns>
  ''' <remarks>Must use reference to clsRalbetoDbPackSize.clsRalbetoDr to access.
  ''' </remarks>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal intPackSizeID As Int32) As clsRalbetoDtPackSize
    ' This is the table form of the key lookup. Callers get an empty table, not Nothing, when the
    ' ID is absent.
    Dim dtData As clsRalbetoDtPackSize

    Try
      ' Base SQL statement
      Dim strSQL As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize] WHERE [PackSizeID] = @PackSizeID"

      Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15
        ' The parameter name must match "@PackSizeID" in the SQL text above. Renaming one without
        ' the other breaks the binding.
        cmdCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)

        Using sdaData As New SqlDataAdapter(cmdCommand)
          dtData = New clsRalbetoDtPackSize
          sdaData.Fill(dtData)
        End Using
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

#End Region 'Get mode


#Region "Public Get Data Table Generated Sub for ""PackSizeID"""

  ''' <summary>
  ''' Function to return a view of table from database.
  ''' </summary>
  ''' <param name="scConnection">Required. Sql connection to database.</param>
  ''' <param name="stTransaction">Active Sql transaction object.</param>
  ''' <param name="intPackSizeID">Value to use with ""PackSizeID""</param>
  ''' <param name="strOrderBy">Order by specification.</param>
  '''  <returns>clsRalbetoDtPackSize DataTable.  Check DataRow for DbNull and handle.</returns>
  ''' <remarks>Must use reference to clsRalbetoDbPackSize.clsRalbetoDr to access.
  ''' </remarks>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                          ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                          ByVal intPackSizeID As Int32) As clsRalbetoDtPackSize
    ' This is the key lookup with a caller-supplied sort. strOrderBy follows the WHERE clause in
    ' the same string.
    Dim dtData As clsRalbetoDtPackSize

    Try
      ' Base SQL statement
      Dim strSQL As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize] WHERE [PackSizeID] = @PackSizeID ORDER BY " & OrderByTerm(strOrderBy)

      Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15
        ' The ID is bound as an int parameter, while strOrderBy is not bound. Only the ID part of
        ' this query is parameterized.
        cmdCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)

        Using sdaData As New SqlDataAdapter(cmdCommand)
          dtData = New clsRalbetoDtPackSize
          sdaData.Fill(dtData)
        End Using
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
    End Try

    Return dtData
  End Function

#End Region 'Get mode


#End Region ' Public Module Level Methods - Get data from table

#Region "Public Method - Retrieve DataSet"


  ''' <summary>
  ''' Function to return a view of table from database.
  ''' </summary>
  ''' <param name="scConnection">Required. Sql connection to database.</param>
  ''' <param name="stTransaction">Active SqlClient transaction object.</param>
  ''' <returns>clsRalbetoDsPackSize DataSet.  Check DataRow for DbNull and handle.</returns>
  ''' <remarks>Must use reference to clsRalbetoDbPackSize.clsRalbetoDs to access.</remarks>
  Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                     ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsRalbetoDsPackSize
    ' This returns every row in the typed data set, enlisted in stTransaction. It is the
    ' transaction-aware counterpart of GetRecord called with no parameters.
    Dim dsData As clsRalbetoDsPackSize

    Try
      ' Base SQL statement
      Dim strSQL As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

      Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15

        Using sdaData As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          dsData = New clsRalbetoDsPackSize
          ' The "PackSize" table name matches the one the GetRecord methods use. Code that reads
          ' the data set can rely on that name whichever method filled it.
          sdaData.Fill(dsData, "PackSize")
        End Using
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataSet: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
    End Try

    Return dsData
  End Function

#End Region ' Public Method - Return clsRalbetoDsPackSize object

#Region "Public Get Data Set Generated Sub Sort"

  ''' <summary>
  ''' Function to return a view of table from database.
  ''' </summary>
  ''' <param name="strOrderBy">Order by specification.</param>
  ''' <returns>clsRalbetoDsPackSize DataSet.  Check DataRow for DbNull and handle.</returns>
  ''' <remarks>Must use reference to clsRalbetoDbPackSize.clsRalbetoDs to access.
  ''' </remarks>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlTransaction) As clsRalbetoDsPackSize
    ' This sorts the whole table into the data set. strOrderBy follows the same rules as in
    ' GetDataTableSort.
    Dim dsData As clsRalbetoDsPackSize

    Try
      ' Base SQL statement
      Dim strSQL As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize] ORDER BY " & OrderByTerm(strOrderBy)

      Using cmdCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15

        Using sdaData As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          dsData = New clsRalbetoDsPackSize
          ' The rows arrive in strOrderBy order, and Fill keeps that order in the "PackSize"
          ' table.
          sdaData.Fill(dsData, "PackSize")
        End Using
      End Using
    Catch exThread As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbPackSize.GetDataSet: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
    End Try

    Return dsData
  End Function


#End Region ' Get DataSet Generated Sub Sort


End Class  ' clsRalbetoDbPackSize
