Imports System.Data.SqlClient
Imports PlantControlSystemManager.clsRalbetoDbCypher

Partial Friend NotInheritable Class clsRalbetoDbCypher

#Region "General Getters"
  ''' <summary>
  ''' Gets a clsRalbetoDsCypher object containing rows from table "Cypher" that meet specified criteria
  ''' </summary>
  ''' <param name="aspParams">One or more SqlParameters containing "Cypher" column names and the values to be matched</param>
  ''' <returns>A clsRalbetoDsCypher object containing rows meeting the specified criteria</returns>
  Friend Shared Function GetRecordLike(ParamArray aspParams() As SqlParameter) As clsRalbetoDsCypher
    Try
      Dim strSQL As String
      Dim alsWhereConditions As New List(Of String)
      strSQL = "SELECT [CyhperType] FROM [Cypher]"
      For Each sp As SqlParameter In aspParams
        ' The parameter name doubles as the column name, with the '@' trimmed from both ends.
        ' "@CyhperType" filters column [CyhperType], and the untrimmed name is the SQL
        ' placeholder. This exception is raised inside the Try, so callers receive it wrapped by
        ' the general catch below.
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        If TypeOf sp.Value Is String Then
          ' String values become LIKE patterns, so '%', '_' and '[' act as wildcards. Example:
          ' "@CyhperType" with value "A%" gives "[CyhperType] LIKE @CyhperType", which matches
          ' every value starting with A. Any other value type, including Nothing and DBNull, falls
          ' through to "=".
          alsWhereConditions.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
        Else
          alsWhereConditions.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        End If
      Next sp
      If alsWhereConditions.Count > 0 Then
        ' Conditions are joined with AND, so a row must satisfy every parameter. Example: "@A" =
        ' "x%" and "@B" = 5 give "WHERE [A] LIKE @A AND [B] = @B". With no parameters there is no
        ' WHERE clause and all rows come back.
        strSQL &= " WHERE " & Join(alsWhereConditions.ToArray, " AND ")
      End If

      ' Unlike the other getters, this one opens and closes its own connection from
      ' Connection.RalbetoConnectionString instead of using one from the caller.
      Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
        sqlConnection.Open()
        Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
          ' A query running longer than 15 seconds fails with a timeout, which reaches the caller
          ' as ApplicationException.
          sqlCommand.CommandTimeout = 15
          ' The caller's SqlParameter objects are attached to this command and never removed. A
          ' SqlParameter can sit in only one command's collection at a time, so callers should
          ' pass new objects on each call.
          sqlCommand.Parameters.AddRange(aspParams)
          Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
            GetRecordLike = New clsRalbetoDsCypher
            ' The "Cypher" table name makes Fill load rows into the data set table of that name.
            ' Without it, Fill would put them in a table named "Table".
            sqlDataAdapter.Fill(GetRecordLike, "Cypher")
          End Using
        End Using
        sqlConnection.Close()
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' Every other failure comes back as ApplicationException with the original kept as
      ' InnerException. This covers the missing '@' check, SQL errors and timeouts.
      Throw New ApplicationException("clsRalbetoDbCypher.GetRecord: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
    End Try
  End Function

#End Region

#Region "GetDataRow"
  ''' <summary>
  ''' Gets a single row of data from table "Cypher"
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection to use to get the data</param>
  ''' <returns>A clsRalbetoDrCypher object - or Nothing if no rows are found</returns>
  Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection) _
      As clsRalbetoDrCypher

    ' Set first so the result stays Nothing when the query returns no rows.
    GetDataRow = Nothing
    Try
      ' With no filter, this returns the first row of the whole table.
      Dim strSQL As String = "SELECT [CyhperType] FROM [Cypher]"
      ' This uses the caller's connection. SqlDataAdapter.Fill opens a closed connection and
      ' closes it again afterwards, but leaves an already open one open.
      Using sqlCommand As New SqlCommand(strSQL, scConnection)
        sqlCommand.CommandTimeout = 15
        Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
          Using dt As New clsRalbetoDtCypher
            sqlDataAdapter.Fill(dt)
            ' The query has no ORDER BY, so when several rows match, which one comes first is not
            ' fixed.
            If dt.Rows.Count > 0 Then
              GetDataRow = CType(dt.Rows(0), clsRalbetoDrCypher)
            End If
          End Using
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCypher.GetDataRow: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Gets a single row of data from table "Cypher"
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection to use to get the data</param>
  ''' <param name="aspParams">One or more SqlParameters containing "Cypher" column names and the values to be matched</param>
  ''' <returns>A clsRalbetoDrCypher object - or Nothing if no rows are found</returns>
  Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDrCypher

    GetDataRow = Nothing
    Try
      Dim strSQL As String
      Dim alsWhereConditions As New List(Of String)
      strSQL = "SELECT [CyhperType] FROM [Cypher]"
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' Every value, strings included, is compared with "=", so wildcard characters match only
        ' themselves. The Like variants switch string values to LIKE.
        alsWhereConditions.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next sp
      If alsWhereConditions.Count > 0 Then
        strSQL &= " WHERE " & Join(alsWhereConditions.ToArray, " AND ")
      End If

      Using sqlCommand As New SqlCommand(strSQL, scConnection)
        sqlCommand.CommandTimeout = 15
        ' The same parameter objects are added here. Each call therefore needs SqlParameter
        ' objects not held by another command.
        sqlCommand.Parameters.AddRange(aspParams)
        Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
          Using dt As New clsRalbetoDtCypher
            sqlDataAdapter.Fill(dt)
            If dt.Rows.Count > 0 Then
              GetDataRow = CType(dt.Rows(0), clsRalbetoDrCypher)
            End If
          End Using
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCypher.GetDataRow: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Gets a single row of data from table "Cypher" matching a criteria string
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection to use to get the data</param>
  ''' <param name="aspParams">One or more SqlParameters containing "Cypher" column names and the values to be matched</param>
  ''' <returns>A clsRalbetoDrCypher object - or Nothing if no rows are found</returns>
  Friend Shared Function GetDataRowLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDrCypher

    GetDataRowLike = Nothing
    Try
      Dim strSQL As String
      Dim alsWhereConditions As New List(Of String)
      strSQL = "SELECT [CyhperType] FROM [Cypher]"
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' String values are matched with LIKE and all other values with "=", as in GetRecordLike.
        ' Only the first matching row is returned.
        If TypeOf sp.Value Is String Then
          alsWhereConditions.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
        Else
          alsWhereConditions.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        End If
      Next sp
      If alsWhereConditions.Count > 0 Then
        strSQL &= " WHERE " & Join(alsWhereConditions.ToArray, " AND ")
      End If

      Using sqlCommand As New SqlCommand(strSQL, scConnection)
        sqlCommand.CommandTimeout = 15
        sqlCommand.Parameters.AddRange(aspParams)
        Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
          Using dt As New clsRalbetoDtCypher
            sqlDataAdapter.Fill(dt)
            ' There is no ORDER BY, so which matching row is first is not fixed.
            If dt.Rows.Count > 0 Then
              GetDataRowLike = CType(dt.Rows(0), clsRalbetoDrCypher)
            End If
          End Using
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCypher.GetDataRow: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
    End Try
  End Function


  ''' <summary>
  ''' Gets a single row of data from table "Cypher"
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection to use to get the data</param>
  ''' <param name="strCyhperType">value for table column "CyhperType" that identifies the data to get</param>
  ''' <returns>A clsRalbetoDrCypher object - or Nothing if no rows are found</returns>
  Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal strCyhperType As String) _
      As clsRalbetoDrCypher

    GetDataRow = Nothing
    Try
      Dim strSQL As String = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType"
      Using sqlCommand As New SqlCommand(strSQL, scConnection)
        sqlCommand.CommandTimeout = 15
        ' With AddWithValue, the parameter's type is taken from the string. A Nothing value leaves
        ' the parameter unset, and the query fails instead of matching NULL.
        sqlCommand.Parameters.AddWithValue("@CyhperType", strCyhperType)
        Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
          Using dt As New clsRalbetoDtCypher
            sqlDataAdapter.Fill(dt)
            If dt.Rows.Count > 0 Then
              GetDataRow = CType(dt.Rows(0), clsRalbetoDrCypher)
            End If
          End Using
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCypher.GetDataRow: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
    End Try
  End Function

#End Region

#Region "GetDataTable"
  ''' <summary>
  ''' Gets a clsRalbetoDtCypher object containing all rows from table "Cypher"
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection to use to get the data</param>
  ''' <returns>A clsRalbetoDtCypher object</returns>
  Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection) _
      As clsRalbetoDtCypher
    ' Code creates a data adapter and calls it's Fill method
    ' .NET 4 no longer returns rows when the DataTable Load method is used
    Try
      Dim strSQL As String = "SELECT [CyhperType] FROM [Cypher]"
      Using sqlCommand As New SqlCommand(strSQL, scConnection)
        sqlCommand.CommandTimeout = 15
        Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
          GetDataTable = New clsRalbetoDtCypher
          ' When no rows match, the result is an empty table, not Nothing.
          sqlDataAdapter.Fill(GetDataTable)
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Gets a clsRalbetoDtCypher object containing all rows from table "Cypher"
  ''' </summary>
  ''' <param name="strOrderBy">"Order By" text</param>
  ''' <param name="scConnection">The SqlConnection to use to get the data</param>
  ''' <returns>A clsRalbetoDtCypher object</returns>
  Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection _
        ) As clsRalbetoDtCypher
    Try
      ' strOrderBy is inserted into the SQL text exactly as given and must be a valid ORDER BY
      ' list, for example "[CyhperType] DESC".
      Dim strSQL As String = "SELECT [CyhperType] FROM [Cypher] ORDER BY " & OrderByTerm(strOrderBy)
      Using sqlCommand As New SqlCommand(strSQL, scConnection)
        sqlCommand.CommandTimeout = 15
        Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
          GetDataTableSort = New clsRalbetoDtCypher
          sqlDataAdapter.Fill(GetDataTableSort)
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Gets a clsRalbetoDtCypher object containing rows from table "Cypher" that meet specified criteria
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection to use to get the data</param>
  ''' <param name="aspParams">One or more SqlParameters containing "Cypher" column names and the values to be matched</param>
  ''' <returns>A clsRalbetoDtCypher object containing rows meeting the specified criteria</returns>
  Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDtCypher

    Try
      Dim strSQL As String
      Dim alsWhereConditions As New List(Of String)
      strSQL = "SELECT [CyhperType] FROM [Cypher]"
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' Exact matching only. An empty parameter list returns every row.
        alsWhereConditions.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next sp
      If alsWhereConditions.Count > 0 Then
        strSQL &= " WHERE " & Join(alsWhereConditions.ToArray, " AND ")
      End If

      Using sqlCommand As New SqlCommand(strSQL, scConnection)
        sqlCommand.CommandTimeout = 15
        ' The caller's SqlParameter objects become part of this command, so they cannot be reused
        ' in another call.
        sqlCommand.Parameters.AddRange(aspParams)
        Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
          GetDataTable = New clsRalbetoDtCypher
          sqlDataAdapter.Fill(GetDataTable)
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Gets a clsRalbetoDtCypher object containing rows from table "Cypher" that meet specified sort criteria
  ''' </summary>
  ''' <param name="strOrderBy">"Order By" text</param>
  ''' <param name="scConnection">The SqlConnection to use to get the data</param>
  ''' <param name="aspParams">One or more SqlParameters containing "Cypher" column names and the values to be matched</param>
  ''' <returns>A clsRalbetoDtCypher object containing rows meeting the specified criteria</returns>
  Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDtCypher

    Try
      Dim strSQL As String
      Dim alsWhereConditions As New List(Of String)
      strSQL = "SELECT [CyhperType] FROM [Cypher]"
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' Exact matching only. Strings are not treated as patterns here.
        alsWhereConditions.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next sp
      If alsWhereConditions.Count > 0 Then
        strSQL &= " WHERE " & Join(alsWhereConditions.ToArray, " AND ")
      End If
      ' ORDER BY must come after the WHERE clause, so it is appended last. Example: "SELECT ...
      ' WHERE [CyhperType] = @CyhperType ORDER BY [CyhperType]".
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using sqlCommand As New SqlCommand(strSQL, scConnection)
        sqlCommand.CommandTimeout = 15
        sqlCommand.Parameters.AddRange(aspParams)
        Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
          GetDataTableSort = New clsRalbetoDtCypher
          sqlDataAdapter.Fill(GetDataTableSort)
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Gets a clsRalbetoDtCypher object containing rows from table "Cypher" matching a criteria string
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection to use to get the data</param>
  ''' <param name="aspParams">One or more SqlParameters containing "Cypher" column names and the values to be matched</param>
  ''' <returns>A clsRalbetoDtCypher object containing rows meeting the specified criteria</returns>
  Friend Shared Function GetDataTableLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDtCypher

    Try
      Dim strSQL As String
      Dim alsWhereConditions As New List(Of String)
      strSQL = "SELECT [CyhperType] FROM [Cypher]"
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' String values become LIKE patterns and other values use "=". No parameters means every
        ' row is returned.
        If TypeOf sp.Value Is String Then
          alsWhereConditions.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
        Else
          alsWhereConditions.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        End If
      Next sp
      If alsWhereConditions.Count > 0 Then
        strSQL &= " WHERE " & Join(alsWhereConditions.ToArray, " AND ")
      End If

      Using sqlCommand As New SqlCommand(strSQL, scConnection)
        sqlCommand.CommandTimeout = 15
        sqlCommand.Parameters.AddRange(aspParams)
        Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
          GetDataTableLike = New clsRalbetoDtCypher
          sqlDataAdapter.Fill(GetDataTableLike)
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
    End Try
  End Function
  ''' <summary>
  ''' Gets a clsRalbetoDtCypher object containing rows from table "Cypher" matching a criteria string and sort order
  ''' </summary>
  '''<param name="strOrderBy">"Order by" text</param>
  ''' <param name="scConnection">The SqlConnection to use to get the data</param>
  ''' <param name="aspParams">One or more SqlParameters containing "Cypher" column names and the values to be matched</param>
  ''' <returns>A clsRalbetoDtCypher object containing rows meeting the specified criteria</returns>
  Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDtCypher

    Try
      Dim strSQL As String
      Dim alsWhereConditions As New List(Of String)
      strSQL = "SELECT [CyhperType] FROM [Cypher]"
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' Same LIKE or "=" choice as GetDataTableLike, with strOrderBy appended after the WHERE
        ' clause.
        If TypeOf sp.Value Is String Then
          alsWhereConditions.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
        Else
          alsWhereConditions.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        End If
      Next sp
      If alsWhereConditions.Count > 0 Then
        strSQL &= " WHERE " & Join(alsWhereConditions.ToArray, " AND ")
      End If
      ' strOrderBy goes in as given and must be a valid ORDER BY list.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using sqlCommand As New SqlCommand(strSQL, scConnection)
        sqlCommand.CommandTimeout = 15
        sqlCommand.Parameters.AddRange(aspParams)
        Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
          GetDataTableLikeSort = New clsRalbetoDtCypher
          sqlDataAdapter.Fill(GetDataTableLikeSort)
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Gets a clsRalbetoDtCypher object containing rows from table "Cypher"
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection to use to get the data</param>
  ''' <param name="strCyhperType">value for table column "CyhperType" that identifies the data to get</param>
  ''' <returns>A clsRalbetoDtCypher object</returns>
  Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal strCyhperType As String) _
      As clsRalbetoDtCypher
    Try
      Dim strSQL As String = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType"
      Using sqlCommand As New SqlCommand(strSQL, scConnection)
        sqlCommand.CommandTimeout = 15
        ' A Nothing strCyhperType leaves the parameter without a value, and the query fails
        ' instead of returning rows.
        sqlCommand.Parameters.AddWithValue("@CyhperType", strCyhperType)
        Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
          GetDataTable = New clsRalbetoDtCypher
          sqlDataAdapter.Fill(GetDataTable)
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Gets a clsRalbetoDtCypher object containing rows from table "Cypher"
  ''' </summary>
  ''' <param name="strOrderBy">DataTable sort order</param>
  ''' <param name="scConnection">The SqlConnection to use to get the data</param>
  ''' <param name="strCyhperType">value for table column "CyhperType" that identifies the data to get</param>
  ''' <returns>A clsRalbetoDtCypher object</returns>
  Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal strCyhperType As String) _
      As clsRalbetoDtCypher
    Try
      ' The order text comes after the fixed WHERE clause and is used exactly as given.
      Dim strSQL As String = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType ORDER BY " & OrderByTerm(strOrderBy)
      Using sqlCommand As New SqlCommand(strSQL, scConnection)
        sqlCommand.CommandTimeout = 15
        sqlCommand.Parameters.AddWithValue("@CyhperType", strCyhperType)
        Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
          GetDataTableSort = New clsRalbetoDtCypher
          sqlDataAdapter.Fill(GetDataTableSort)
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
    End Try
  End Function

#End Region

#Region "GetDataSet"
  ''' <summary>
  ''' Gets a clsRalbetoDsCypher object containing all rows from table "Cypher"
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection to use to get the data</param>
  ''' <returns>A clsRalbetoDsCypher object</returns>
  Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection) _
      As clsRalbetoDsCypher
    ' Code creates a data adapter and calls it's Fill method
    ' .NET 4 no longer returns rows when the DataSet Load method is used
    Try
      Dim strSQL As String
      strSQL = "SELECT [CyhperType] FROM [Cypher]"
      Using sqlCommand As New SqlCommand(strSQL, scConnection)
        sqlCommand.CommandTimeout = 15
        Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
          GetDataSet = New clsRalbetoDsCypher
          ' Named "Cypher" so the rows go into the data set table of that name instead of a new
          ' table called "Table".
          sqlDataAdapter.Fill(GetDataSet, "Cypher")
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Gets a clsRalbetoDsCypher object containing all rows from table "Cypher"
  ''' </summary>
  ''' <param name="strOrderBy">"Order By" text</param>
  ''' <param name="scConnection">The SqlConnection to use to get the data</param>
  ''' <returns>A clsRalbetoDsCypher object</returns>
  Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection) _
      As clsRalbetoDsCypher
    ' Code creates a data adapter and calls it's Fill method
    ' .NET 4 no longer returns rows when the DataSet Load method is used
    Try
      Dim strSQL As String
      ' strOrderBy is appended unchanged. Empty text leaves the rows unsorted; text that is not a
      ' valid ORDER BY list makes the query fail.
      strSQL = "SELECT [CyhperType] FROM [Cypher] ORDER BY " & OrderByTerm(strOrderBy)
      Using sqlCommand As New SqlCommand(strSQL, scConnection)
        sqlCommand.CommandTimeout = 15
        Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
          GetDataSetSort = New clsRalbetoDsCypher
          sqlDataAdapter.Fill(GetDataSetSort, "Cypher")
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Gets a clsRalbetoDsCypher object containing table "Cypher" rows  that match the specified criteria
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection to use to get the data</param>
  ''' <param name="aspParams">One or more SqlParameters containing "Cypher" column names and the values to be matched</param>
  ''' <returns>A clsRalbetoDsCypher object</returns>
  Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDsCypher

    ' Code creates a data adapter and calls it's Fill method
    ' .NET 4 no longer returns rows when the DataSet Load method is used
    Try
      Dim strSQL As String
      Dim alsWhereConditions As New List(Of String)
      strSQL = "SELECT [CyhperType] FROM [Cypher]"
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' Exact matching only. An empty parameter list gives the whole table.
        alsWhereConditions.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next sp
      If alsWhereConditions.Count > 0 Then
        strSQL &= " WHERE " & Join(alsWhereConditions.ToArray, " AND ")
      End If

      Using sqlCommand As New SqlCommand(strSQL, scConnection)
        sqlCommand.CommandTimeout = 15
        ' Each call needs its own SqlParameter objects, because these stay attached to this
        ' command.
        sqlCommand.Parameters.AddRange(aspParams)
        Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
          GetDataSet = New clsRalbetoDsCypher
          sqlDataAdapter.Fill(GetDataSet, "Cypher")
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Gets a clsRalbetoDsCypher object containing table "Cypher" rows  that match the specified criteria
  ''' </summary>
  ''' <param name="strOrderBy">"Order by" text</param>
  ''' <param name="scConnection">The SqlConnection to use to get the data</param>
  ''' <param name="aspParams">One or more SqlParameters containing "Cypher" column names and the values to be matched</param>
  ''' <returns>A clsRalbetoDsCypher object</returns>
  Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
      As clsRalbetoDsCypher

    ' Code creates a data adapter and calls it's Fill method
    ' .NET 4 no longer returns rows when the DataSet Load method is used
    Try
      Dim strSQL As String
      Dim alsWhereConditions As New List(Of String)
      strSQL = "SELECT [CyhperType] FROM [Cypher]"
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        alsWhereConditions.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next sp
      If alsWhereConditions.Count > 0 Then
        strSQL &= " WHERE " & Join(alsWhereConditions.ToArray, " AND ")
      End If
      ' Appended after the WHERE clause, as SQL requires. strOrderBy must be a valid ORDER BY
      ' list.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using sqlCommand As New SqlCommand(strSQL, scConnection)
        sqlCommand.CommandTimeout = 15
        sqlCommand.Parameters.AddRange(aspParams)
        Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
          GetDataSetSort = New clsRalbetoDsCypher
          ' Named "Cypher" so Fill uses the data set table of that name.
          sqlDataAdapter.Fill(GetDataSetSort, "Cypher")
        End Using
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
    End Try
  End Function

#End Region

End Class
