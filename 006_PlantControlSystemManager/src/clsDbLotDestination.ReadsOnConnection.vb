Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLotDestination

#Region "GetDataTable"
  'Get a custom sorted data table object.
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal lngfldLotID As Long, _
                                          ByVal lngDestfldKillDestinationID As Long _
                                          ) As clsDtLotDestination
    ' strOrderBy is placed into the SQL text as written, so it must be a valid ORDER BY list such
    ' as "[fldLotID] DESC".
    Try
      'Define the select command.
      Dim strSQL As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]" & " WHERE [fldLotID] = @fldLotID" & " AND [DestfldKillDestinationID] = @DestfldKillDestinationID" & " ORDER BY " & OrderByTerm(strOrderBy)

      'Instantiate the command object.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        ' The timeout is in seconds. A longer query fails, and the error reaches the caller
        ' wrapped in ApplicationException below.
        scCommand.CommandTimeout = 30

        'Add the original values for the where clause to the collection of parameters.
        scCommand.Parameters.AddWithValue("@fldLotID", lngfldLotID)
        ' Long values go to the server as bigint parameters.
        scCommand.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)

        'Instantiate the data adapter.
        Using daAdapter As New SqlDataAdapter(scCommand)
          'Instantiate the data table.
          Dim dtDataTable As New clsDtLotDestination

          'Fill the data adapter with a data table object.
          daAdapter.Fill(dtDataTable)

          'Return the data table.
          Return dtDataTable
        End Using
      End Using

    Catch err As System.Threading.ThreadAbortException
      ' A thread abort is rethrown as is, so it is never wrapped in ApplicationException like
      ' other errors.
      Throw
    Catch err As Exception
      ' The original exception is kept as InnerException, and its message is appended to this one.
      Throw New ApplicationException("clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " + err.Message, err)
    End Try
  End Function
#End Region

#Region "GetDataSet"
  'Retrieves all fields, all records.
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsLotDestination
    ' Fill opens scConnection if it is closed and closes it again afterwards. A connection that is
    ' already open is left open. The rows go into the data set table named LotDestination.
    Try
      'Define the select command.
      Dim strSQL As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"

      'Instantiate the command object.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        'Instantiate the data adapter.
        Using daAdapter As New SqlDataAdapter(scCommand)
          'Instantiate the data set.
          Dim dsDataSet As New clsDsLotDestination

          'Fill the data adapter with a data set object.
          daAdapter.Fill(dsDataSet, "LotDestination")

          'Return the data set.
          Return dsDataSet
        End Using
      End Using

    Catch err As System.Threading.ThreadAbortException
      ' A thread abort passes through unwrapped.
      Throw
    Catch err As Exception
      ' The original exception is kept as InnerException.
      Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " + err.Message, err)
    End Try
  End Function

  'Get a sorted data set.
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection) As clsDsLotDestination
    ' strOrderBy goes into the SQL text as written and must be a valid ORDER BY list.
    Try
      'Define the select command.
      Dim strSQL As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination] ORDER BY " & OrderByTerm(strOrderBy)

      'Instantiate the command object.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        'Instantiate the data adapter.
        Using daAdapter As New SqlDataAdapter(scCommand)
          'Instantiate the data set.
          Dim dsDataSet As New clsDsLotDestination

          'Fill the data adapter with a data set object.
          daAdapter.Fill(dsDataSet, "LotDestination")

          'Return the data set.
          Return dsDataSet
        End Using
      End Using

    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch err As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " + err.Message, err)
    End Try
  End Function

  'Retrieves the specified fields, using optional where clause values.
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                    ByVal ParamArray aspParams() As SqlParameter _
                                    ) As clsDsLotDestination
    ' The caller's SqlParameter objects are added to the command's collection themselves. A
    ' SqlParameter can belong to only one collection, so pass new parameter objects on each call.
    Try
      'Define the select command.
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      'Build the command select command.
      strSQL = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"

      'Make sure that each parameter begins with "@".
      For Each spParam As SqlParameter In aspParams
        ' The parameter name doubles as the column name: "@fldLotID" yields the predicate
        ' "[fldLotID] = @fldLotID", so every name must be "@" followed by a column of
        ' LotDestination. Trim removes "@" from both ends of the name.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
        End If
        'Add the predicate.
        lstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
      Next
      'Add the parameters to the select statement.
      If lstParams.Count > 0 Then
        ' With no parameters no WHERE clause is added and every row is returned. With both columns
        ' the clause reads "WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] =
        ' @DestfldKillDestinationID".
        strSQL += " WHERE " + Join(lstParams.ToArray, " AND ")
      End If

      'Instantiate the command object.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        'Add the original values for the where clause to the collection of parameters.
        scCommand.Parameters.AddRange(aspParams)

        'Instantiate the data adapter.
        Using daAdapter As New SqlDataAdapter(scCommand)
          'Instantiate the data set.
          Dim dsDataSet As New clsDsLotDestination

          'Fill the data adapter with a data set object.
          daAdapter.Fill(dsDataSet, "LotDestination")

          'Return the data set.
          Return dsDataSet
        End Using
      End Using

    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch err As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " + err.Message, err)
    End Try
  End Function

  'Get a sorted data set, using optional where clause values.
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter _
                                        ) As clsDsLotDestination
    ' Parameters build the WHERE clause as in GetDataSet. strOrderBy is appended after it as
    ' written, so the ORDER BY always comes last.
    Try
      'Define the select command.
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      'Build the command select command.
      strSQL = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"

      'Make sure that each parameter begins with "@".
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
        End If
        'Add the predicate.
        lstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
      Next
      'Add the parameters to the select statement.
      If lstParams.Count > 0 Then
        ' An empty parameter list leaves no WHERE clause, so the whole table is sorted and
        ' returned.
        strSQL += " WHERE " + Join(lstParams.ToArray, " AND ")
      End If

      'Sort the data.
      strSQL += " ORDER BY " + OrderByTerm(strOrderBy)

      'Instantiate the command object.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        'Add the original values for the where clause to the collection of parameters.
        scCommand.Parameters.AddRange(aspParams)

        'Instantiate the data adapter.
        Using daAdapter As New SqlDataAdapter(scCommand)
          'Instantiate the data set.
          Dim dsDataSet As New clsDsLotDestination

          'Fill the data adapter with a data set object.
          daAdapter.Fill(dsDataSet, "LotDestination")

          'Return the data set.
          Return dsDataSet
        End Using
      End Using

    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch err As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " + err.Message, err)
    End Try
  End Function

  'Retrieves the specified fields, using optional #like# where clause.
  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                    ByVal ParamArray aspParams() As SqlParameter _
                                    ) As clsDsLotDestination
    ' Parameters build the WHERE clause. String values are compared with LIKE and all others with
    ' "=".
    Try
      'Define the select command.
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      'Build the command select command.
      strSQL = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"

      'Make sure that each parameter begins with "@".
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
        End If
        'Add the predicate.
        If TypeOf (spParam.Value) Is String Then
          ' Only String values get LIKE. The value is sent unchanged, so the caller supplies any %
          ' or _ wildcards, and a string without them matches exactly. Other values, including
          ' Nothing and DBNull, take the "=" branch.
          lstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
        Else
          lstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
        End If
      Next
      'Add the parameters to the select statement.
      If lstParams.Count > 0 Then
        ' An empty parameter list leaves no WHERE clause, and every row is returned.
        strSQL += " WHERE " + Join(lstParams.ToArray, " AND ")
      End If

      'Instantiate the command object.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        'Add the original values for the where clause to the collection of parameters.
        scCommand.Parameters.AddRange(aspParams)

        'Instantiate the data adapter.
        Using daAdapter As New SqlDataAdapter(scCommand)
          'Instantiate the data set.
          Dim dsDataSet As New clsDsLotDestination

          'Fill the data adapter with a data set object.
          daAdapter.Fill(dsDataSet, "LotDestination")

          'Return the data set.
          Return dsDataSet
        End Using
      End Using

    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch err As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " + err.Message, err)
    End Try
  End Function

  'Get a sorted data set, using optional #like# where clause.
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter _
                                        ) As clsDsLotDestination
    ' Parameters build the WHERE clause as in GetDataSetLike. strOrderBy is appended after it as
    ' written.
    Try
      'Define the select command.
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      'Build the command select command.
      strSQL = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"

      'Make sure that each parameter begins with "@".
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
        End If
        'Add the predicate.
        If TypeOf (spParam.Value) Is String Then
          ' As in GetDataSetLike, only String values are compared with LIKE, and the caller's
          ' value carries its own wildcards.
          lstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
        Else
          lstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
        End If
      Next
      'Add the parameters to the select statement.
      If lstParams.Count > 0 Then
        ' An empty parameter list leaves no WHERE clause, so the whole table is sorted and
        ' returned.
        strSQL += " WHERE " + Join(lstParams.ToArray, " AND ")
      End If

      'Sort the data.
      strSQL += " ORDER BY " + OrderByTerm(strOrderBy)

      'Instantiate the command object.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        'Add the original values for the where clause to the collection of parameters.
        scCommand.Parameters.AddRange(aspParams)

        'Instantiate the data adapter.
        Using daAdapter As New SqlDataAdapter(scCommand)
          'Instantiate the data set.
          Dim dsDataSet As New clsDsLotDestination

          'Fill the data adapter with a data set object.
          daAdapter.Fill(dsDataSet, "LotDestination")

          'Return the data set.
          Return dsDataSet
        End Using
      End Using

    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch err As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " + err.Message, err)
    End Try
  End Function

  ''' <summary>
  ''' Both key values must match. The data set holds no row when nothing matches.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                    ByVal lngfldLotID As Long, _
                                    ByVal lngDestfldKillDestinationID As Long _
                                    ) As clsDsLotDestination
    Try
      'Define the select command.
      Dim strSQL As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]" & " WHERE [fldLotID] = @fldLotID" & " AND [DestfldKillDestinationID] = @DestfldKillDestinationID"

      'Instantiate the command object.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        'Add the original values for the where clause to the collection of parameters.
        scCommand.Parameters.AddWithValue("@fldLotID", lngfldLotID)
        scCommand.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)

        'Instantiate the data adapter.
        Using daAdapter As New SqlDataAdapter(scCommand)
          'Instantiate the data set.
          Dim dsDataSet As New clsDsLotDestination

          'Fill the data adapter with a data set object.
          daAdapter.Fill(dsDataSet, "LotDestination")

          'Return the data set.
          Return dsDataSet
        End Using
      End Using

    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch err As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " + err.Message, err)
    End Try
  End Function

  ''' <param name="strOrderBy">The field name, or names, to sort on. Include the Ascending or Descending keywords.</param>
  ''' <param name="scConnection">An active SqlConnection.</param>
  ''' <returns>A custom sorted data set object.</returns>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal lngfldLotID As Long, _
                                        ByVal lngDestfldKillDestinationID As Long _
                                        ) As clsDsLotDestination
    ' strOrderBy goes into the SQL text as written. Both key values are sent as parameters.
    Try
      'Define the select command.
      Dim strSQL As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]" & " WHERE [fldLotID] = @fldLotID" & " AND [DestfldKillDestinationID] = @DestfldKillDestinationID" & " ORDER BY " & OrderByTerm(strOrderBy)

      'Instantiate the command object.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        'Add the original values for the where clause to the collection of parameters.
        scCommand.Parameters.AddWithValue("@fldLotID", lngfldLotID)
        scCommand.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)

        'Instantiate the data adapter.
        Using daAdapter As New SqlDataAdapter(scCommand)
          'Instantiate the data set.
          Dim dsDataSet As New clsDsLotDestination

          'Fill the data adapter with a data set object.
          daAdapter.Fill(dsDataSet, "LotDestination")

          'Return the data set.
          Return dsDataSet
        End Using
      End Using

    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch err As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " + err.Message, err)
    End Try
  End Function
#End Region

#Region "GetRecord"
  'Get a data set containing the current record based on the primary key.
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                   ByVal lngfldLotID As Long, _
                                   ByVal lngDestfldKillDestinationID As Long _
                                   ) As clsDsLotDestination

    ' Both key values must match. The result is a data set whose LotDestination table holds the
    ' matching rows, or none.
    Try
      'Define the select command.
      Dim strSQL As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]" & " WHERE [fldLotID] = @fldLotID" & " AND [DestfldKillDestinationID] = @DestfldKillDestinationID"

      'Instantiate the command object.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        'Add the original values for the where clause to the collection of parameters.
        scCommand.Parameters.AddWithValue("@fldLotID", lngfldLotID)
        scCommand.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)

        'Instantiate the data adapter.
        Using daAdapter As New SqlDataAdapter(scCommand)
          'Instantiate the data set.
          Dim dsDataSet As New clsDsLotDestination

          'Fill the data adapter with a data set object.
          daAdapter.Fill(dsDataSet, "LotDestination")

          'Return the data set.
          Return dsDataSet
        End Using
      End Using

    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch err As Exception
      Throw New ApplicationException("clsDbLotDestination.GetRecord: Error retrieving data from table ""LotDestination"": " + err.Message, err)
    End Try
  End Function

  'Get a data set containing the current record based on the specified parameters.
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                   ByVal ParamArray aspParams() As SqlParameter _
                                   ) As clsDsLotDestination
    ' Parameters build an exact-match WHERE clause as in GetDataSet. With none, every row is
    ' returned.
    Try
      'Define the select command.
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      'Build the command select command.
      strSQL = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"

      'Make sure that each parameter begins with "@".
      For Each spParam As SqlParameter In aspParams
        ' The name must start with "@" because it is also used as the SQL variable in the
        ' predicate.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
        End If
        'Add the predicate.
        lstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
      Next
      'Add the parameters to the select statement.
      If lstParams.Count > 0 Then
        ' With no parameters every row is returned.
        strSQL += " WHERE " + Join(lstParams.ToArray, " AND ")
      End If

      'Instantiate the command object.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        'Add the original values for the where clause to the collection of parameters.
        scCommand.Parameters.AddRange(aspParams)

        'Instantiate the data adapter.
        Using daAdapter As New SqlDataAdapter(scCommand)
          'Instantiate the data set.
          Dim dsDataSet As New clsDsLotDestination

          'Fill the data adapter with a data set object.
          daAdapter.Fill(dsDataSet, "LotDestination")

          'Return the data set.
          Return dsDataSet
        End Using
      End Using

    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch err As Exception
      Throw New ApplicationException("clsDbLotDestination.GetRecord: Error retrieving data from table ""LotDestination"": " + err.Message, err)
    End Try

  End Function

  'Get a data set containing the current record based on the specified parameters.
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                       ByVal ParamArray aspParams() As SqlParameter _
                                      ) As clsDsLotDestination
    ' Like GetRecord with parameters, except that String values are compared with LIKE.
    Try
      'Define the select command.
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      'Build the command select command.
      strSQL = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"

      'Make sure that each parameter begins with "@".
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
        End If
        'Add the predicate.
        If TypeOf (spParam.Value) Is String Then
          ' Only String values get LIKE, and the wildcards must already be in the value.
          lstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
        Else
          lstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
        End If
      Next
      'Add the parameters to the select statement.
      If lstParams.Count > 0 Then
        ' An empty parameter list leaves no WHERE clause, and every row is returned.
        strSQL += " WHERE " + Join(lstParams.ToArray, " AND ")
      End If

      'Instantiate the command object.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        'Add the original values for the where clause to the collection of parameters.
        scCommand.Parameters.AddRange(aspParams)

        'Instantiate the data adapter.
        Using daAdapter As New SqlDataAdapter(scCommand)
          'Instantiate the data set.
          Dim dsDataSet As New clsDsLotDestination

          'Fill the data adapter with a data set object.
          daAdapter.Fill(dsDataSet, "LotDestination")

          'Return the data set.
          Return dsDataSet
        End Using
      End Using

    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch err As Exception
      Throw New ApplicationException("clsDbLotDestination.GetRecord: Error retrieving data from table ""LotDestination"": " + err.Message, err)
    End Try

  End Function
#End Region

#Region "GetDataRow"
  'Get the current data row.
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction _
                                    ) As clsDrLotDestination
    ' Stays Nothing when no row is read, so callers must check for Nothing before using the
    ' result.
    Dim drDataRow As clsDrLotDestination = Nothing

    ' The command is enlisted in stTransaction, which must belong to scConnection. While that
    ' connection has a pending transaction, SqlClient rejects commands that are not enlisted in
    ' it. Nothing is accepted when no transaction is open.
    Try
      'Define the select command.
      Dim strSQL As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"

      'Instantiate the command object.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        'Instantiate the data adapter.
        Using daAdapter As New SqlDataAdapter(scCommand)
          'Instantiate the data set.
          Using dtDataTable As New clsDtLotDestination
            'Fill the data adapter with a data set object.
            daAdapter.Fill(dtDataTable)

            'Get the data row.
            If dtDataTable.Rows.Count > 0 Then
              ' When several rows are read only the first is kept. The query has no ORDER BY, so
              ' it does not fix which row comes first.
              drDataRow = CType(dtDataTable.Rows(0), clsDrLotDestination)
            End If
          End Using
        End Using
      End Using

    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch err As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataRow: Error retrieving data from table ""LotDestination"": " + err.Message, err)
    End Try

    'Return the data row.
    Return drDataRow
  End Function

  'Get a data row containing the current record based on the specified parameters.
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal ParamArray aspParams() As SqlParameter _
                                   ) As clsDrLotDestination
    ' Nothing is returned when no row matches the parameters.
    Dim drDataRow As clsDrLotDestination = Nothing

    ' The transaction rules of the unfiltered GetDataRow apply. The parameters build the WHERE
    ' clause as in GetDataSet.
    Try
      'Define the select command.
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      'Build the command select command.
      strSQL = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"

      'Make sure that each parameter begins with "@".
      For Each spParam As SqlParameter In aspParams
        ' The name must start with "@" because it is used both as the column name and as the SQL
        ' variable.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
        End If
        'Add the predicate.
        lstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
      Next
      'Add the parameters to the select statement.
      If lstParams.Count > 0 Then
        ' With no parameters, the first row read from the whole table is returned.
        strSQL += " WHERE " + Join(lstParams.ToArray, " AND ")
      End If

      'Instantiate the command object.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        'Add the original values for the where clause to the collection of parameters.
        scCommand.Parameters.AddRange(aspParams)

        'Instantiate the data adapter.
        Using daAdapter As New SqlDataAdapter(scCommand)
          'Instantiate the data set.
          Using dtDataTable As New clsDtLotDestination

            'Fill the data adapter with a data set object.
            daAdapter.Fill(dtDataTable)

            'Get the data row.
            If dtDataTable.Rows.Count > 0 Then
              ' Only the first matching row is returned. Their order is not fixed by the query.
              drDataRow = CType(dtDataTable.Rows(0), clsDrLotDestination)
            End If
          End Using
        End Using
      End Using

    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch err As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataRow: Error retrieving data from table ""LotDestination"": " + err.Message, err)
    End Try

    'Return the data row.
    Return drDataRow
  End Function

  'Get a data row containing the current record based on the specified parameters.
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter _
                                       ) As clsDrLotDestination
    ' Nothing is returned when no row matches. String values are matched with LIKE.
    Dim drDataRow As clsDrLotDestination = Nothing

    Try
      'Define the select command.
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      'Build the command select command.
      strSQL = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"

      'Make sure that each parameter begins with "@".
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
        End If
        'Add the predicate.
        If TypeOf (spParam.Value) Is String Then
          ' Only String values get LIKE, and the wildcards must already be in the value.
          lstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
        Else
          lstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
        End If
      Next
      'Add the parameters to the select statement.
      If lstParams.Count > 0 Then
        ' With no parameters, the first row read from the whole table is returned.
        strSQL += " WHERE " + Join(lstParams.ToArray, " AND ")
      End If

      'Instantiate the command object.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        'Add the original values for the where clause to the collection of parameters.
        scCommand.Parameters.AddRange(aspParams)

        'Instantiate the data adapter.
        Using daAdapter As New SqlDataAdapter(scCommand)
          'Instantiate the data set.
          Using dtDataTable As New clsDtLotDestination

            'Fill the data adapter with a data set object.
            daAdapter.Fill(dtDataTable)

            'Get the data row.
            If dtDataTable.Rows.Count > 0 Then
              ' Only the first matching row is kept, in no fixed order.
              drDataRow = CType(dtDataTable.Rows(0), clsDrLotDestination)
            End If
          End Using
        End Using
      End Using

    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch err As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataRow: Error retrieving data from table ""LotDestination"": " + err.Message, err)
    End Try

    'Return the data row.
    Return drDataRow
  End Function

  'Get the specified data row.
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal lngfldLotID As Long, _
                                    ByVal lngDestfldKillDestinationID As Long _
                                   ) As clsDrLotDestination
    ' Nothing is returned when no row has both key values.
    Dim drDataRow As clsDrLotDestination = Nothing

    ' Both key values must match. The command runs inside stTransaction, which must belong to
    ' scConnection.
    Try
      'Define the select command.
      Dim strSQL As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]" & " WHERE [fldLotID] = @fldLotID" & " AND [DestfldKillDestinationID] = @DestfldKillDestinationID"

      'Instantiate the command object.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        'Add the original values for the where clause to the collection of parameters.
        scCommand.Parameters.AddWithValue("@fldLotID", lngfldLotID)
        scCommand.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)

        'Instantiate the data adapter.
        Using daAdapter As New SqlDataAdapter(scCommand)
          'Instantiate the data set.
          Using dtDataTable As New clsDtLotDestination

            'Fill the data adapter with a data set object.
            daAdapter.Fill(dtDataTable)

            'Get the data row.
            If dtDataTable.Rows.Count > 0 Then
              drDataRow = CType(dtDataTable.Rows(0), clsDrLotDestination)
            End If
          End Using
        End Using
      End Using

    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch err As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataRow: Error retrieving data from table ""LotDestination"": " + err.Message, err)
    End Try

    'Return the data row.
    Return drDataRow
  End Function
#End Region

#Region "GetDataTable"
  ''' <summary>
  ''' Reads every row inside stTransaction, which must belong to scConnection.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction _
                                      ) As clsDtLotDestination
    ' The returned table is not disposed here. The caller owns it.
    Try
      'Define the select command.
      Dim strSQL As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"

      'Instantiate the command object.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        'Instantiate the data adapter.
        Using daAdapter As New SqlDataAdapter(scCommand)
          'Instantiate the data table.
          Dim dtDataTable As New clsDtLotDestination

          'Fill the data adapter with a data table object.
          daAdapter.Fill(dtDataTable)

          'Return the data table.
          Return dtDataTable
        End Using
      End Using

    Catch err As System.Threading.ThreadAbortException
      ' A thread abort passes through unwrapped.
      Throw
    Catch err As Exception
      ' The original exception is kept as InnerException.
      Throw New ApplicationException("clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " + err.Message, err)
    End Try

  End Function
#End Region

End Class
