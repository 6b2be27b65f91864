' Reads rows from the sOperator table with ADO.NET and returns them as a filled data set, a typed
' data table, or only the first data row. Some methods open and close their own SqlConnection
' built from Connection.RalbetoConnectionString; the others run on a connection the caller passes
' in and never close or dispose it. Filters arrive either as one OperatorID Guid or as a
' ParamArray of SqlParameters. Each parameter's name, without its '@', also serves as the column
' name in a WHERE clause whose terms are joined with AND. The Like variants compare String values
' with LIKE, and the Sort variants append whatever CheckOrderBy returns after ORDER BY. Each
' method rethrows a thread abort unchanged and wraps any other failure in an ApplicationException
' that keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbsOperator

#Region "GetDataSet Methods"

  ''' <summary>
  ''' Returns a new data set holding every sOperator row that matches all the given parameters;
  ''' String values are matched with LIKE and all other values with =. If no parameters are passed,
  ''' the WHERE clause is left out and the whole table is returned.
  ''' </summary>
  Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDssOperator
    ' Declared outside the Try so the final Return can see it; the Return is reached only after
    ' Fill has assigned it, because every failure leaves the method through a Throw.
    Dim dssData As clsRalbetoDssOperator

    'Retrieves data from the "sOperator" table
    Try
      Dim strSQL As String
      Dim spCurrent As SqlParameter
      Dim lstWhere As New List(Of String)

      'Set up SQL statement
      strSQL = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

      'Extract WHERE clause
      For Each spCurrent In aspParams
        ' This exception is raised inside the Try, so the general Catch below wraps it in a second
        ' ApplicationException, and the caller sees this message nested inside the outer one.
        If spCurrent.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        ElseIf TypeOf spCurrent.Value Is String Then
          ' Trim strips '@' from both ends of the name to get the column. Example: @EmployeeID
          ' with a String value and @OperatorIsActive with a Boolean value produce " WHERE
          ' [EmployeeID] LIKE @EmployeeID AND [OperatorIsActive] = @OperatorIsActive".
          lstWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
        Else
          lstWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
        End If
      Next
      ' With zero parameters the list stays empty, no WHERE is added, and every row of sOperator
      ' is read.
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      'Execute query
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        ' This method owns the connection; the Using block disposes it on every exit path,
        ' including exceptions raised by Fill.
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)
          ' CommandTimeout is in seconds, so a query that runs longer than 15 seconds fails with a
          ' timeout, which the Catch below wraps.
          scCommand.CommandTimeout = 15
          ' The caller's own SqlParameter objects are attached and are not removed afterwards. A
          ' SqlParameter can belong to only one parameter collection, so each call needs freshly
          ' created parameters.
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dssData = New clsRalbetoDssOperator
            ' Rows go into the data set's table named "sOperator", which the adapter creates if
            ' the data set does not already contain it.
            sdaAdapter.Fill(dssData, "sOperator")
          End Using
        End Using

        ' Closes the connection on the success path; the enclosing Using still closes it if an
        ' exception skips this line.
        scConnection.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      'Pass thread aborts on unchanged
      Throw

    Catch exError As Exception
      ' Callers catch only ApplicationException; the original error stays reachable through
      ' InnerException.
      Throw New ApplicationException("clsRalbetoDbsOperator.GetDataSet: Error retrieving data from table ""sOperator"": " & exError.Message, exError)
    End Try

    'Return data set to caller
    Return dssData
  End Function

  ''' <summary>
  ''' Works like GetDataSetLike, but the rows come back in the order given by the ORDER BY text that
  ''' CheckOrderBy returns for strOrderBy.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDssOperator
    Dim dssData As clsRalbetoDssOperator

    'Retrieves data from the "sOperator" table
    Try
      Dim strSQL As String
      Dim spCurrent As SqlParameter
      Dim lstWhere As New List(Of String)

      'Set up SQL statement
      strSQL = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

      'Extract WHERE clause
      For Each spCurrent In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        ElseIf TypeOf spCurrent.Value Is String Then
          lstWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
        Else
          lstWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
        End If
      Next
      ' The WHERE clause must be appended before the ORDER BY that is added next, because SQL
      ' needs that order. With no parameters, the statement goes straight from FROM to ORDER BY.
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      'Add ORDER BY clause
      strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

      'Execute query
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          ' The same rule applies here: these parameter instances stay attached to this command's
          ' collection.
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dssData = New clsRalbetoDssOperator
            sdaAdapter.Fill(dssData, "sOperator")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      'Pass thread aborts on unchanged
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbsOperator.GetDataSet: Error retrieving data from table ""sOperator"": " & exError.Message, exError)
    End Try

    'Return data set to caller
    Return dssData
  End Function

  ''' <summary>
  ''' Returns a new data set holding the rows whose OperatorID equals the given Guid. If nothing
  ''' matches, the sOperator table in the data set is empty rather than Nothing.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal guidOperatorID As Guid) As clsRalbetoDssOperator
    Dim dssData As clsRalbetoDssOperator

    'Retrieves data from the "sOperator" table
    Try
      Dim strSQL As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] WHERE [OperatorID] = @OperatorID"

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          ' AddWithValue infers SqlDbType.UniqueIdentifier from the Guid, so the comparison is
          ' done on the server without any string conversion.
          scCommand.Parameters.AddWithValue("@OperatorID", guidOperatorID)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dssData = New clsRalbetoDssOperator
            sdaAdapter.Fill(dssData, "sOperator")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      'Pass thread aborts on unchanged
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbsOperator.GetDataSet: Error retrieving data from table ""sOperator"": " & exError.Message, exError)
    End Try

    'Return data set to caller
    Return dssData
  End Function

  ''' <summary>
  ''' Same query as GetDataSet(Guid), with CheckOrderBy's result appended after the fixed WHERE
  ''' clause.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidOperatorID As Guid) As clsRalbetoDssOperator
    Dim dssData As clsRalbetoDssOperator

    'Retrieves data from the "sOperator" table
    Try
      ' The ORDER BY text is concatenated into the SQL rather than passed as a parameter, so its
      ' content is whatever CheckOrderBy returns.
      Dim strSQL As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] WHERE [OperatorID] = @OperatorID ORDER BY " & CheckOrderBy(strOrderBy)

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddWithValue("@OperatorID", guidOperatorID)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dssData = New clsRalbetoDssOperator
            sdaAdapter.Fill(dssData, "sOperator")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      'Pass thread aborts on unchanged
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbsOperator.GetDataSet: Error retrieving data from table ""sOperator"": " & exError.Message, exError)
    End Try

    'Return data set to caller
    Return dssData
  End Function

#End Region

#Region "GetRecord Methods"

  ''' <summary>
  ''' Runs the same statement as GetDataSet(Guid) and also returns a whole data set; it does not
  ''' reduce the result to a single row.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal guidOperatorID As Guid) As clsRalbetoDssOperator
    Dim dssData As clsRalbetoDssOperator

    'Retrieves data from the "sOperator" table
    Try
      Dim strSQL As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] WHERE [OperatorID] = @OperatorID"

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddWithValue("@OperatorID", guidOperatorID)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dssData = New clsRalbetoDssOperator
            sdaAdapter.Fill(dssData, "sOperator")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      'Pass thread aborts on unchanged
      Throw

    Catch exError As Exception
      ' The message names GetRecord so failures from this group can be told apart from the
      ' GetDataSet group.
      Throw New ApplicationException("clsRalbetoDbsOperator.GetRecord: Error retrieving data from table ""sOperator"": " & exError.Message, exError)
    End Try

    'Return data set to caller
    Return dssData
  End Function

  ''' <summary>
  ''' Like GetDataSetLike, except that every parameter, String values included, is compared with =.
  ''' A '%' or '_' in a String value is therefore matched literally.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDssOperator
    Dim dssData As clsRalbetoDssOperator

    'Retrieves data from the "sOperator" table
    Try
      Dim strSQL As String
      Dim spCurrent As SqlParameter
      Dim lstWhere As New List(Of String)

      'Set up SQL statement
      strSQL = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

      'Extract WHERE clause
      For Each spCurrent In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        End If
        ' Example: @OperatorID and @EmployeeID produce " WHERE [OperatorID] = @OperatorID AND
        ' [EmployeeID] = @EmployeeID", whatever the value types are.
        lstWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
      Next
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      'Execute query
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dssData = New clsRalbetoDssOperator
            sdaAdapter.Fill(dssData, "sOperator")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      'Pass thread aborts on unchanged
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbsOperator.GetRecord: Error retrieving data from table ""sOperator"": " & exError.Message, exError)
    End Try

    'Return data set to caller
    Return dssData
  End Function

  ''' <summary>
  ''' Builds the same SQL as GetDataSetLike; only the prefix of its error message differs.
  ''' </summary>
  Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDssOperator
    Dim dssData As clsRalbetoDssOperator

    'Retrieves data from the "sOperator" table
    Try
      Dim strSQL As String
      Dim spCurrent As SqlParameter
      Dim lstWhere As New List(Of String)

      'Set up SQL statement
      strSQL = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

      'Extract WHERE clause
      For Each spCurrent In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        ElseIf TypeOf spCurrent.Value Is String Then
          ' The value is sent unchanged, and the method adds no wildcards itself, so any '%' or
          ' '_' pattern must already be in the caller's String.
          lstWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
        Else
          lstWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
        End If
      Next
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      'Execute query
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            dssData = New clsRalbetoDssOperator
            sdaAdapter.Fill(dssData, "sOperator")
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      'Pass thread aborts on unchanged
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbsOperator.GetRecord: Error retrieving data from table ""sOperator"": " & exError.Message, exError)
    End Try

    'Return data set to caller
    Return dssData
  End Function

#End Region

#Region "GetDataRow Methods"

  ''' <summary>
  ''' Runs an unfiltered, unsorted query on the caller's connection and keeps only the first row
  ''' returned. Which row comes first is not fixed without ORDER BY.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrsOperator
    ' Starts as Nothing so that an empty result makes the method return Nothing instead of a row.
    Dim drsData As clsRalbetoDrsOperator = Nothing

    'Retrieves data from the "sOperator" table
    Try
      Dim strSQL As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

      ' The command uses the caller's connection; Fill opens it if it is closed and closes it
      ' again afterwards, and leaves an already open connection open. This method never disposes
      ' it.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dtbData As New clsRalbetoDtsOperator
            ' Filling the typed table directly means its rows are created as
            ' clsRalbetoDrsOperator, which the cast below depends on.
            sdaAdapter.Fill(dtbData)

            ' Only row 0 is kept; any further rows returned by the query are dropped.
            If dtbData.Rows.Count > 0 Then _
                drsData = CType(dtbData.Rows(0), clsRalbetoDrsOperator)
          End Using
        End Using
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      'Pass thread aborts on unchanged
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbsOperator.GetDataRow: Error retrieving data from table ""sOperator"": " & exError.Message, exError)
    End Try

    'Return data row to caller
    Return drsData
  End Function

  ''' <summary>
  ''' Returns the first row whose columns equal all the given parameter values, or Nothing when no
  ''' row matches. If no parameters are passed, the first row of the whole table is returned.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrsOperator
    Dim drsData As clsRalbetoDrsOperator = Nothing

    'Retrieves data from the "sOperator" table
    Try
      Dim strSQL As String
      Dim spCurrent As SqlParameter
      Dim lstWhere As New List(Of String)

      'Set up SQL statement
      strSQL = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

      'Extract WHERE clause
      For Each spCurrent In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        End If
        ' The equality filter is built as in GetRecord: each name without its '@' is used as the
        ' column name.
        lstWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
      Next
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      'Execute query
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        ' The parameter instances are bound to this command's collection, so the same rule about
        ' fresh parameters per call applies.
        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dtbData As New clsRalbetoDtsOperator
            sdaAdapter.Fill(dtbData)

            If dtbData.Rows.Count > 0 Then _
                drsData = CType(dtbData.Rows(0), clsRalbetoDrsOperator)
          End Using
        End Using
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      'Pass thread aborts on unchanged
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbsOperator.GetDataRow: Error retrieving data from table ""sOperator"": " & exError.Message, exError)
    End Try

    'Return data row to caller
    Return drsData
  End Function

  ''' <summary>
  ''' Like the parameter overload of GetDataRow, but String values use LIKE, so a pattern may match
  ''' several rows and only the first one returned is kept.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrsOperator
    Dim drsData As clsRalbetoDrsOperator = Nothing

    'Retrieves data from the "sOperator" table
    Try
      Dim strSQL As String
      Dim spCurrent As SqlParameter
      Dim lstWhere As New List(Of String)

      'Set up SQL statement
      strSQL = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

      'Extract WHERE clause
      For Each spCurrent In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        ElseIf TypeOf spCurrent.Value Is String Then
          ' A String parameter with no wildcard in its value still goes through LIKE; the method
          ' adds no '%' itself.
          lstWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
        Else
          lstWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
        End If
      Next
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      'Execute query
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dtbData As New clsRalbetoDtsOperator
            sdaAdapter.Fill(dtbData)

            ' Because there is no ORDER BY, which matching row ends up first is not defined when
            ' several rows match.
            If dtbData.Rows.Count > 0 Then _
                drsData = CType(dtbData.Rows(0), clsRalbetoDrsOperator)
          End Using
        End Using
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      'Pass thread aborts on unchanged
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbsOperator.GetDataRow: Error retrieving data from table ""sOperator"": " & exError.Message, exError)
    End Try

    'Return data row to caller
    Return drsData
  End Function

  ''' <summary>
  ''' Looks up a single OperatorID on the caller's connection and returns the first matching row, or
  ''' Nothing.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal guidOperatorID As Guid) As clsRalbetoDrsOperator
    Dim drsData As clsRalbetoDrsOperator = Nothing

    'Retrieves data from the "sOperator" table
    Try
      Dim strSQL As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] WHERE [OperatorID] = @OperatorID"

      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        ' The Guid parameter is typed as UniqueIdentifier, just as in the data-set overloads.
        scCommand.Parameters.AddWithValue("@OperatorID", guidOperatorID)

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dtbData As New clsRalbetoDtsOperator
            sdaAdapter.Fill(dtbData)

            ' Returns Nothing when no row has this OperatorID.
            If dtbData.Rows.Count > 0 Then _
                drsData = CType(dtbData.Rows(0), clsRalbetoDrsOperator)
          End Using
        End Using
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      'Pass thread aborts on unchanged
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbsOperator.GetDataRow: Error retrieving data from table ""sOperator"": " & exError.Message, exError)
    End Try

    'Return data row to caller
    Return drsData
  End Function

#End Region

#Region "GetDataTable Methods"

  ''' <summary>
  ''' Returns every sOperator row as a new typed table on the caller's connection, with no filter
  ''' and no sorting.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtsOperator
    'Retrieves data from the "sOperator" table
    Try
      Dim strSQL As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dtbData As New clsRalbetoDtsOperator
          sdaAdapter.Fill(dtbData)

          ' Returning from inside the Using blocks still disposes the adapter and the command; the
          ' table is not disposed and belongs to the caller from here on.
          Return dtbData
        End Using
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      'Pass thread aborts on unchanged
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbsOperator.GetDataTable: Error retrieving data from table ""sOperator"": " & exError.Message, exError)
    End Try
  End Function

  ''' <summary>
  ''' Same as GetDataTable(connection), but the rows come back sorted by whatever CheckOrderBy
  ''' returns.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtsOperator
    'Retrieves data from the "sOperator" table
    Try
      ' strOrderBy is checked on every call, before the command is created.
      Dim strSQL As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] ORDER BY " & CheckOrderBy(strOrderBy)

      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dtbData As New clsRalbetoDtsOperator
          sdaAdapter.Fill(dtbData)

          Return dtbData
        End Using
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      'Pass thread aborts on unchanged
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbsOperator.GetDataTable: Error retrieving data from table ""sOperator"": " & exError.Message, exError)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed table holding all rows whose columns equal every given parameter value; with
  ''' no parameters, it returns the whole table.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtsOperator
    'Retrieves data from the "sOperator" table
    Try
      Dim strSQL As String
      Dim spCurrent As SqlParameter
      Dim lstWhere As New List(Of String)

      'Set up SQL statement
      strSQL = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

      'Extract WHERE clause
      For Each spCurrent In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        End If
        ' Equality is used for every value type here, Strings included.
        lstWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
      Next
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      'Execute query
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        ' As in the other overloads, the caller's parameters are attached directly, so each call
        ' needs fresh instances.
        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dtbData As New clsRalbetoDtsOperator
          sdaAdapter.Fill(dtbData)

          ' The table may have zero rows; it is returned rather than Nothing.
          Return dtbData
        End Using
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      'Pass thread aborts on unchanged
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbsOperator.GetDataTable: Error retrieving data from table ""sOperator"": " & exError.Message, exError)
    End Try
  End Function

  ''' <summary>
  ''' Combines the equality filter with sorting; the WHERE clause is built first so that ORDER BY
  ''' can follow it.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtsOperator
    'Retrieves data from the "sOperator" table
    Try
      Dim strSQL As String
      Dim spCurrent As SqlParameter
      Dim lstWhere As New List(Of String)

      'Set up SQL statement
      strSQL = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

      'Extract WHERE clause
      For Each spCurrent In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        End If
        ' The column name comes from the parameter name, so a misspelled name reaches the server
        ' and fails there, and that failure is wrapped below.
        lstWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
      Next
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      'Add ORDER BY clause
      strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

      'Execute query
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        ' The parameters are attached after the SQL is complete; each name in the WHERE text must
        ' match a parameter in this collection.
        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dtbData As New clsRalbetoDtsOperator
          sdaAdapter.Fill(dtbData)

          ' The adapter and the command are disposed when the Return leaves their Using blocks.
          Return dtbData
        End Using
      End Using

    Catch exThread As System.Threading.ThreadAbortException
      'Pass thread aborts on unchanged
      Throw

    Catch exError As Exception
      ' The general Catch wraps server errors, timeouts, bad ORDER BY text and the missing-'@'
      ' exception alike.
      Throw New ApplicationException("clsRalbetoDbsOperator.GetDataTable: Error retrieving data from table ""sOperator"": " & exError.Message, exError)
    End Try
  End Function

#End Region

#Region "Helper Methods"

#End Region

End Class
