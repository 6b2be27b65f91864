Partial Friend NotInheritable Class clsRalbetoDbProductArea

#Region "Fill sort"

  '************************************************************************************************
  '
  '  Name: Fill
  ' Input: Dataset containing the ProductArea dataset, list of search parameters, 
  '        specifying sort order
  '
  ' Output: ProductArea dataset populated with ProductArea records.  The function always re-fills the
  '         dataset provided.
  '
  ' Abstract: Provides a method for retrieving sorted ProductArea data based on field values. 
  '
  '************************************************************************************************

  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                             ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    ' Column names come from the parameter names, so each name minus "@" must be a ProductArea
    ' column.
    Try
      '
      ' Create the fields and join them together with AND
      '
      Dim astrFields As New List(Of String)
      '
      ' Build the SQL
      '
      Dim strSql As String = "SELECT " & _
                             "[ProductAreaID], " & _
                             "[ProductAreaDescription], " & _
                             "[ProductAreaActive], " & _
                             "[ProductAreaSortOrder] " & _
                             "FROM [ProductArea]"


      Dim spParam As SqlClient.SqlParameter

      '
      ' Add WHERE clause components
      '
      For Each spParam In aspParams
        ' Checked first because the column name is taken from the parameter name, e.g.
        ' "@ProductAreaActive" gives "[ProductAreaActive] = @ProductAreaActive".
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        'use AND to look for more specific results
        astrFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      ' With no parameters no WHERE is added and every row in the table is read.
      If astrFields.Count > 0 Then
        strSql &= " WHERE " & Join(astrFields.ToArray(), " AND ")
      End If
      '
      'add order by
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        cmdTemp.CommandTimeout = 15
        ' A SqlParameter can belong to only one command's collection at a time, so pass new
        ' parameter objects on each call; the Param helpers below build a new one every time.
        cmdTemp.Parameters.AddRange(aspParams)
        Using da As New SqlClient.SqlDataAdapter(cmdTemp)
          ' Fill does not clear the "ProductArea" table first. Rows are added to it, or the table
          ' is created if the dataset lacks it. Without a primary key on that table, a repeat call
          ' adds duplicate rows.
          da.Fill(dsDataSet, "ProductArea")
        End Using
      End Using

    Catch expThread As System.Threading.ThreadAbortException
      ' Rethrown as is so the thread abort is not hidden inside an ApplicationException.
      Throw
    Catch exp As Exception
      ' Callers see an ApplicationException; the original error stays in InnerException.
      Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exp.Message, exp)
    End Try
  End Sub
#End Region

#Region "Fill like"

  '************************************************************************************************
  '
  '  Name: Fill
  ' Input: Dataset containing the ProductArea dataset, List of search parameters
  '
  ' Output: ProductArea dataset populated with ProductArea records.  The function always re-fills the
  '         dataset provided.
  '
  ' Abstract: Provides a method for retrieving ProductArea data based on strings and values. 
  '
  '************************************************************************************************
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
                           ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    ' String values are matched with LIKE and all other values with "=". No ORDER BY is added, so
    ' row order is left to the server.
    Try
      '
      ' Create the fields and join them together with AND
      '
      Dim astrFields As New List(Of String)
      '
      ' Build the SQL
      '
      Dim strSql As String = "SELECT " & _
                             "[ProductAreaID], " & _
                             "[ProductAreaDescription], " & _
                             "[ProductAreaActive], " & _
                             "[ProductAreaSortOrder] " & _
                             "FROM [ProductArea]"

      Dim spParam As SqlClient.SqlParameter
      For Each spParam In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The test is on the value's type, not the column's. A string value is treated as a LIKE
        ' pattern, so %, _ and [ in it act as wildcards. Use LikeParamProductAreaDescription for a
        ' "contains" match.
        If TypeOf spParam.Value Is String Then
          'use LIKE with strings
          astrFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          'use =
          astrFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      ' With no parameters every row is read.
      If astrFields.Count > 0 Then
        strSql &= " WHERE " & Join(astrFields.ToArray(), " AND ")
      End If


      Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        cmdTemp.CommandTimeout = 15
        cmdTemp.Parameters.AddRange(aspParams)
        '
        ' Update the table mapping.
        '
        Using da As New SqlClient.SqlDataAdapter(cmdTemp)
          da.Fill(dsDataSet, "ProductArea")
        End Using
      End Using
    Catch expThread As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exp.Message, exp)
    End Try
  End Sub
#End Region

#Region " Fill like sort "

  '************************************************************************************************
  '
  '  Name: Fill
  ' Input: Dataset containing the ProductArea dataset, List of search parameters
  '
  ' Output: ProductArea dataset populated with ProductArea records.  The function always re-fills the
  '         dataset provided.
  '
  ' Abstract: Provides a method for retrieving ProductArea data based on strings and values. 
  '
  '************************************************************************************************

  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
                           ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    ' Same filter rules as FillLike, followed by ORDER BY.
    Try
      '
      ' Create the fields and join them together with AND
      '
      Dim astrFields As New List(Of String)
      '
      ' Build the SQL
      '
      Dim strSql As String = "SELECT " & _
                             "[ProductAreaID], " & _
                             "[ProductAreaDescription], " & _
                             "[ProductAreaActive], " & _
                             "[ProductAreaSortOrder] " & _
                             "FROM [ProductArea]"

      Dim spParam As SqlClient.SqlParameter
      For Each spParam In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          'use LIKE with strings
          astrFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          'use =
          astrFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      ' With no parameters every row is read, in strOrderBy order.
      If astrFields.Count > 0 Then
        strSql &= " WHERE " & Join(astrFields.ToArray(), " AND ")
      End If
      'add sort order
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        cmdTemp.CommandTimeout = 15
        cmdTemp.Parameters.AddRange(aspParams)
        '
        ' Update the table mapping.
        '
        Using da As New SqlClient.SqlDataAdapter(cmdTemp)
          da.Fill(dsDataSet, "ProductArea")
        End Using
      End Using

    Catch expThread As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exp.Message, exp)
    End Try
  End Sub

#End Region

#Region " Fill "

  '************************************************************************************************
  '
  '  Name: Fill
  ' Input: Dataset containing the ProductArea dataset, filter on the primary key value
  '
  ' Output: ProductArea dataset populated with ProductArea records.  The function always re-fills the
  '         dataset provided.
  '
  ' Abstract: Provides a method for retrieving ProductArea data based on a primary key value. 
  '
  '************************************************************************************************
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
                         ByVal stTransaction As SqlClient.SqlTransaction, ByVal intProductAreaID As Int32)

    ' Reads at most the one row whose key matches. If nothing matches, the table is left as it
    ' was.
    Try
      '
      ' Build the SQL
      '
      Dim strSql As String = "SELECT " & _
                             "[ProductAreaID], " & _
                             "[ProductAreaDescription], " & _
                             "[ProductAreaActive], " & _
                             "[ProductAreaSortOrder] " & _
                             "FROM [ProductArea] " & _
                             "WHERE " & _
                             "[ProductAreaID] = @ProductAreaID"

      Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        cmdTemp.CommandTimeout = 15
        cmdTemp.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)
        '
        ' Update the table mapping.
        '
        Using da As New SqlClient.SqlDataAdapter(cmdTemp)
          da.Fill(dsDataSet, "ProductArea")
        End Using
      End Using
    Catch expThread As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exp.Message, exp)
    End Try
  End Sub

#End Region

#Region " Delete (connection/parameters) "

  '************************************************************************************************
  '
  '  Name: Delete
  ' Input: The primary key value
  '
  ' Output: <none>
  '
  ' Abstract: Provides a method for deleting data based on a primary key value. 
  '
  '************************************************************************************************
  Friend Overloads Shared Sub Delete(ByVal intProductAreaID As Int32)

    ' Opens and closes its own connection, so this delete never joins a caller's transaction.
    Try
      '
      ' Build the SQL
      '
      Dim strSql As String = "DELETE FROM [ProductArea] " & _
                             "WHERE " & _
                             "[ProductAreaID] = @ProductAreaID"

      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection)
          cmdTemp.CommandTimeout = 15
          cmdTemp.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)
          cmdTemp.ExecuteNonQuery()
        End Using
        ' The Using block would close the connection anyway. Closing here only releases it before
        ' the block ends.
        scConnection.Close()
      End Using
    Catch expThread As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.Delete: Error deleting data from table ""ProductArea"": " & exp.Message, exp)
    End Try
  End Sub

#End Region

#Region "Delete like "

  '************************************************************************************************
  '
  '  Name: Delete
  ' Input: Params specifying the field values
  '
  ' Output: <none>
  '
  ' Abstract: Provides a method for deleting rows based on a field value and a comparison operator "AND" is used.
  '************************************************************************************************
  Friend Overloads Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    ' Uses its own connection, outside any caller's transaction. With no parameters no WHERE is
    ' added and every row in ProductArea is deleted.
    Try
      '
      ' Create the fields and join them together with AND
      '
      Dim astrFields As New List(Of String)
      '
      ' Build the SQL
      '
      Dim strSql As String = "DELETE FROM [ProductArea]"
      '
      ' Build the connection
      '
      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()
        Dim spParam As SqlClient.SqlParameter
        '
        ' Add WHERE clause components
        '
        For Each spParam In aspParams
          ' Every parameter is an equality test on the column named after it. All tests must hold
          ' for a row to be deleted.
          If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          'use AND
          astrFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        Next
        ' An empty parameter list skips this, leaving an unfiltered DELETE.
        If astrFields.Count > 0 Then
          strSql &= " WHERE " & Join(astrFields.ToArray(), " AND ")
        End If
        '
        ' Setup the command
        '
        Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection)
          cmdTemp.CommandTimeout = 15
          cmdTemp.Parameters.AddRange(aspParams)

          '
          ' Execute command
          '
          cmdTemp.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using
    Catch expThread As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.Delete: Error deleting data from table ""ProductArea"": " & exp.Message, exp)
    End Try
  End Sub

#End Region

#Region " Delete (connection/parameters) "

  '************************************************************************************************
  '
  '  Name: Delete
  ' Input: Params specifying the connection 
  '        information and the primary key value
  '
  ' Output: <none>
  '
  ' Abstract: Provides a method for deleting data based on a primary key value. 
  '
  '************************************************************************************************
  Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal intProductAreaID As Int32)

    ' The connection must already be open. No transaction is set on the command, so if the
    ' connection has a pending local transaction, ExecuteNonQuery throws.
    Try
      '
      ' Build the SQL
      '
      Dim strSql As String = "DELETE FROM [ProductArea] " & _
                             "WHERE " & _
                             "[ProductAreaID] = @ProductAreaID"

      Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection)
        cmdTemp.CommandTimeout = 15
        cmdTemp.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)
        cmdTemp.ExecuteNonQuery()
      End Using
    Catch expThread As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.Delete: Error deleting data from table ""ProductArea"": " & exp.Message, exp)
    End Try
  End Sub

#End Region

#Region "Delete like (connection, params)"

  '************************************************************************************************
  '
  '  Name: Delete
  ' Input: Params specifying the connection
  '        information and the field values
  '
  ' Output: <none>
  '
  ' Abstract: Provides a method for deleting rows based on a field value and a comparison operator "AND" is used.
  '************************************************************************************************
  Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    ' The connection must already be open and is not closed here. With no parameters every row in
    ' ProductArea is deleted.
    Try
      '
      ' Create the fields and join them together with AND
      '
      Dim astrFields As New List(Of String)
      '
      ' Build the SQL
      '
      Dim strSql As String = "DELETE FROM [ProductArea]"
      Dim spParam As SqlClient.SqlParameter
      '
      ' Add WHERE clause components
      '
      For Each spParam In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        'use AND
        astrFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      ' An empty parameter list skips this, leaving an unfiltered DELETE.
      If astrFields.Count > 0 Then
        strSql &= " WHERE " & Join(astrFields.ToArray(), " AND ")
      End If
      '
      ' Setup the command
      '
      Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection)
        cmdTemp.CommandTimeout = 15
        cmdTemp.Parameters.AddRange(aspParams)

        '
        ' Execute command
        '
        cmdTemp.ExecuteNonQuery()
      End Using
    Catch expThread As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.Delete: Error deleting data from table ""ProductArea"": " & exp.Message, exp)
    End Try
  End Sub

#End Region

#Region " Delete (full row, connection/parameters) "

  '************************************************************************************************
  '
  '  Name: Delete
  ' Input: Params specifying the connection 
  '        information and the primary key value
  '
  ' Output: <none>
  '
  ' Abstract: Provides a method for deleting data based on a primary key value. 
  '
  '************************************************************************************************
  Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intProductAreaID As Int32)

    ' The transaction must belong to scConnection. The delete commits or rolls back with it.
    Try
      '
      ' Build the SQL
      '
      Dim strSql As String = "DELETE FROM [ProductArea] " & _
                             "WHERE " & _
                             "[ProductAreaID] = @ProductAreaID"

      Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        cmdTemp.CommandTimeout = 15
        cmdTemp.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)
        cmdTemp.ExecuteNonQuery()
      End Using
    Catch expThread As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.Delete: Error deleting data from table ""ProductArea"": " & exp.Message, exp)
    End Try
  End Sub

#End Region

#Region "Delete like "

  '************************************************************************************************
  '
  '  Name: Delete
  ' Input: Params specifying the connection 
  '        information and the field values
  '
  ' Output: <none>
  '
  ' Abstract: Provides a method for deleting rows based on a field value and a comparison operator
  '           "AND" is used.
  '************************************************************************************************
  Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    ' Runs inside the caller's transaction, so the delete can still be rolled back. With no
    ' parameters every row in ProductArea is deleted.
    Try
      '
      ' Create the fields and join them together with AND
      '
      Dim astrFields As New List(Of String)
      '
      ' Build the SQL
      '
      Dim strSql As String = "DELETE FROM [ProductArea]"
      Dim spParam As SqlClient.SqlParameter
      '
      ' Add WHERE clause components
      '
      For Each spParam In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        'use AND
        astrFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      ' An empty parameter list skips this, leaving an unfiltered DELETE.
      If astrFields.Count > 0 Then
        strSql &= " WHERE " & Join(astrFields.ToArray(), " AND ")
      End If
      '
      ' Setup the command
      '
      Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        cmdTemp.CommandTimeout = 15
        cmdTemp.Parameters.AddRange(aspParams)

        '
        ' Execute command
        '
        cmdTemp.ExecuteNonQuery()
      End Using
    Catch expThread As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.Delete: Error deleting data from table ""ProductArea"": " & exp.Message, exp)
    End Try
  End Sub

#End Region

#Region " LookupDataRowFromTable "

  ''' <summary>
  ''' Builds a DataTable.Select expression, not SQL, and matches only rows already in dtTable. Every
  ''' test is "="; a value from LikeParamProductAreaDescription is compared literally, % characters
  ''' included.
  ''' </summary>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDbProductArea.clsRalbetoDtProductArea, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbProductArea.clsRalbetoDrProductArea
    '
    ' Filter the table, and return the first matching row
    '
    ' Create the filter
    ' 
    Dim astrFilter As New List(Of String)
    Try
      ' With no parameters the filter has no conditions and every row matches.
      For Each spParam As SqlClient.SqlParameter In aspParams
        ' Substring(1) removes exactly the leading "@" to get the column name.
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Strings are tested before IsNumeric. Otherwise a value like "12" would match IsNumeric
        ' and lose its quotes.
        If TypeOf spParam.Value Is String Then
          ' Single quotes are doubled for the expression, e.g. O'Neil becomes 'O''Neil'.
          astrFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          ' CStr gives "True" or "False", which the filter expression reads as Boolean literals.
          astrFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
        ElseIf TypeOf spParam.Value Is Date Then
          astrFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          ' The invariant format keeps "." as the decimal point, e.g. 2.5 stays "= 2.5" whatever
          ' the current culture.
          astrFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is Guid Then
          astrFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
        Else
          ' DBNull values end here, so ParamProductAreaSortOrder(Nothing) cannot be used for a
          ' lookup. A Nothing value fails on GetType, and that error is wrapped below.
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next
      '
      ' Apply the filter to the table
      '
      Dim dr() As clsRalbetoDbProductArea.clsRalbetoDrProductArea = CType(dtTable.Select(String.Join(" AND ", astrFilter.ToArray())), clsRalbetoDbProductArea.clsRalbetoDrProductArea())

      ' return null if no rows found, else return the row
      If dr Is Nothing OrElse dr.Length = 0 Then
        ' No match returns Nothing, not an exception.
        Return Nothing
      Else
        ' Only the first match is returned; any other matches are ignored.
        Return dr(0)
      End If

    Catch expThread As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.LookupDataRowFromTable: Error filtering data in table ""ProductArea"": " & exp.Message, exp)
    End Try

  End Function

#End Region

#Region " LookupDataTableFromTable "

  ''' <summary>
  ''' Same filter rules as LookupDataRowFromTable, but all matches are returned.
  ''' </summary>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDbProductArea.clsRalbetoDtProductArea, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbProductArea.clsRalbetoDtProductArea
    '
    ' Filter the table, and return the result as a new table
    '
    ' Create the filter
    ' 
    Dim astrFilter As New List(Of String)
    Dim spParam As SqlClient.SqlParameter

    Try
      ' The result is a new table, so rows removed from it or added to it do not change dtTable.
      Dim dtFiltered As New clsRalbetoDbProductArea.clsRalbetoDtProductArea

      For Each spParam In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          astrFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          astrFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
        ElseIf TypeOf spParam.Value Is Date Then
          astrFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          astrFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is Guid Then
          astrFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
        Else
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next
      '
      ' Apply the filter to the table
      '
      Dim dr() As clsRalbetoDbProductArea.clsRalbetoDrProductArea = CType(dtTable.Select(String.Join(" AND ", astrFilter.ToArray())), clsRalbetoDbProductArea.clsRalbetoDrProductArea())

      ' With no matches an empty table is returned, never Nothing.
      If Not dr Is Nothing Then
        For Each row As clsRalbetoDbProductArea.clsRalbetoDrProductArea In dr
          ' ImportRow copies values and row state, so changes to the copies do not reach dtTable.
          dtFiltered.ImportRow(row)
        Next
      End If
      '
      ' Return the filtered table
      '
      Return dtFiltered

    Catch expThread As System.Threading.ThreadAbortException
      Throw
    Catch exp As Exception
      Throw New ApplicationException("clsRalbetoDbProductArea.LookupDataTableFromTable: Error filtering data in table ""ProductArea"": " & exp.Message, exp)
    End Try
  End Function

#End Region

#Region " Parameter helper functions "

  ''' <summary>
  ''' Each call builds a new parameter, so it can be added to a new command.
  ''' </summary>
  Friend Shared Function ParamProductAreaID(ByVal intProductAreaID As Int32) As SqlClient.SqlParameter

    Return New SqlClient.SqlParameter With {.ParameterName = "@ProductAreaID", .SqlDbType = SqlDbType.Int, .Value = intProductAreaID}

  End Function

  Friend Shared Function ParamProductAreaDescription(ByVal strProductAreaDescription As String) As SqlClient.SqlParameter

    ' Passed to FillLike, this plain value is still used as a LIKE pattern.
    Return New SqlClient.SqlParameter With {.ParameterName = "@ProductAreaDescription", .SqlDbType = SqlDbType.VarChar, .Value = strProductAreaDescription}

  End Function

  ''' <summary>
  ''' Return a SqlParameter named "ProductAreaDescription" for LIKE comparisons.
  ''' </summary>
  Friend Shared Function LikeParamProductAreaDescription(ByVal strProductAreaDescription As String) As SqlClient.SqlParameter
    ' Create the return value (add % chars to top and bottom)
    ' Use [ and ] to escape [, % and _ chars within contents

    Return New SqlClient.SqlParameter With {.ParameterName = "@ProductAreaDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" + EscapeLikeWildcards(strProductAreaDescription) + "%"}

  End Function

  Friend Shared Function ParamProductAreaActive(ByVal blnProductAreaActive As Boolean) As SqlClient.SqlParameter

    Return New SqlClient.SqlParameter With {.ParameterName = "@ProductAreaActive", .SqlDbType = SqlDbType.Bit, .Value = blnProductAreaActive}

  End Function

  Friend Shared Function ParamProductAreaSortOrder(ByVal intProductAreaSortOrder As Int32?) As SqlClient.SqlParameter

    Dim spParameter As New SqlClient.SqlParameter
    spParameter.ParameterName = "@ProductAreaSortOrder"
    spParameter.SqlDbType = SqlDbType.Int

    If intProductAreaSortOrder.HasValue = False Then
      ' A missing sort order is sent as DBNull.Value. The in-memory lookups above reject DBNull as
      ' an unsupported type.
      spParameter.Value = DBNull.Value
    Else
      spParameter.Value = intProductAreaSortOrder
    End If

    Return spParameter

  End Function

#End Region

End Class
