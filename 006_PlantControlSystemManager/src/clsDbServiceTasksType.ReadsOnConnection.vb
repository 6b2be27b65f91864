Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbServiceTasksType

#Region "Select Methods"
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
   ByVal ParamArray aspParams() As SqlParameter) As clsDrServiceTasksType

    Dim drReturn As clsDrServiceTasksType = Nothing

    ' The '@' check runs inside the Try, so a bad name reaches the caller wrapped in the
    ' ApplicationException below, with the original as InnerException. Trim strips every leading
    ' and trailing '@'. Filters are joined with AND in argument order. Passing one name twice
    ' repeats the parameter, which SQL Server rejects as a duplicate declaration.
    Try

      'Specify SQL SELECT statement
      Dim strSQL As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"
      'Create a list to hold the filters
      Dim alFilters As New List(Of String)

      'Loop through each parameter and create filter
      For Each spParam As SqlParameter In aspParams

        'Verify parameter name starts with '@'
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        'Add to the filter list
        alFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

      Next

      'Verify alFilters is not empty
      If alFilters.Count > 0 Then

        'Convert alFilters into string and add to strSQL
        strSQL &= " WHERE " & String.Join(" AND ", alFilters.ToArray)

      End If

      'Create SqlCommand to select row from db
      Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
        ' AddRange attaches the caller's own SqlParameter objects to this command. A SqlParameter
        ' still held by another command's collection is rejected with an ArgumentException.
        With cmdToExecute
          'Set SqlCommand's SQL and timeout
          .CommandText = strSQL
          ' The timeout is in seconds. A query that runs longer raises a SqlException, which the
          ' catch below wraps.
          .CommandTimeout = 30
          'Add parameters to SqlCommand
          .Parameters.AddRange(aspParams)

          'Add data adapter and place data into data table
          Using adpToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
            ' With several matches only row 0 is kept, and without an ORDER BY the server decides
            ' which row that is.
            Using dtReturn As clsDtServiceTasksType = New clsDtServiceTasksType

              ' Fill opens the connection when it is closed and closes it again afterwards. An
              ' open connection is left open, so callers may pass either.
              adpToFill.Fill(dtReturn)

              'Verify data returned
              If dtReturn.Rows.Count > 0 Then

                'Place DataRow into return object
                drReturn = dtReturn.Rows(0)

              End If

            End Using
          End Using 'adpToFill
        End With 'cmdToExecute
      End Using 'cmdToExecute

    Catch ex As System.Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not reported as a data error by the catch
      ' below.
      Throw
    Catch ex As Exception
      ' Every other failure, including timeouts and the '@' check, is wrapped with the method and
      ' table name. The cause stays in InnerException.
      Throw New ApplicationException("clsDbServiceTasksType.GetDataRow: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try

    Return drReturn

  End Function

  ''' <summary>
  ''' Works like GetDataRow, but String values are matched with LIKE, so the caller supplies the
  ''' wildcards: a value of "Pump%" matches every value starting with "Pump". Non-string values
  ''' still use '='.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
   ByVal ParamArray aspParams() As SqlParameter) As clsDrServiceTasksType

    Dim drReturn As clsDrServiceTasksType = Nothing

    Try

      'Specify SQL SELECT statement
      Dim strSQL As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"
      'Create a list to hold the filters
      Dim alFilters As New List(Of String)

      'Loop through each parameter and create filter
      For Each spParam As SqlParameter In aspParams

        'Verify parameter name starts with '@'
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        'Add to the filter list
        If TypeOf spParam.Value Is String Then
          ' The test is on the value's .NET type, not the column's type. A number passed for a
          ' text column uses '=', and a String passed for a numeric column still uses LIKE.
          alFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          ' Nothing and DBNull values also land here. "= NULL" never matches under the default
          ' ANSI_NULLS setting, so such a filter returns no rows.
          alFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If

      Next


      'Verify alFilters is not empty
      If alFilters.Count > 0 Then

        'Convert alFilters into string and add to strSQL
        strSQL &= " WHERE " & String.Join(" AND ", alFilters.ToArray)

      End If

      'Create SqlCommand to select row from db
      Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
        With cmdToExecute
          'Set SqlCommand's SQL and timeout
          .CommandText = strSQL
          .CommandTimeout = 30
          'Add parameters to SqlCommand
          .Parameters.AddRange(aspParams)

          'Add data adapter and place data into data table
          Using adpToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
            Using dtReturn As clsDtServiceTasksType = New clsDtServiceTasksType

              adpToFill.Fill(dtReturn)

              'Verify data returned
              If dtReturn.Rows.Count > 0 Then

                'Place DataRow into return object
                drReturn = dtReturn.Rows(0)

              End If

            End Using
          End Using 'adpToFill
        End With 'cmdToExecute
      End Using 'cmdToExecute

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.GetDataRow: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try

    ' Nothing when no row matched the filters or patterns.
    Return drReturn

  End Function


  ''' <summary>
  ''' Looks up one row by its ID. AddWithValue sends the Long as a bigint parameter. Returns Nothing
  ''' when the ID does not exist.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
    ByVal lngfldServiceTasksTypeID As Long _
  ) As clsDrServiceTasksType

    Dim drReturn As clsDrServiceTasksType = Nothing

    Try

      'Specify SQL SELECT statement
      Dim strSQL As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType] WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"

      'Create SqlCommand to select row from db
      Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
        With cmdToExecute
          'Set SqlCommand's SQL and timeout
          .CommandText = strSQL
          .CommandTimeout = 30
          'Create parameters and add them to SqlCommand, as necessary
          .Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)

          'Add data adapter and place data into data table
          Using adpToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
            Using dtReturn As clsDtServiceTasksType = New clsDtServiceTasksType

              adpToFill.Fill(dtReturn)

              'Verify data returned
              If dtReturn.Rows.Count > 0 Then

                'Place DataRow into return object
                drReturn = dtReturn.Rows(0)

              End If

            End Using
          End Using 'adpToFill
        End With 'cmdToExecute
      End Using 'cmdToExecute

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.GetDataRow: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try

    Return drReturn

  End Function


  ''' <summary>
  ''' Returns every row of the table, unsorted. The result is an empty table, never Nothing, when
  ''' the table has no rows.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtServiceTasksType

    ' Assigned only inside the Try, and every failure throws, so Return is reached only after Fill
    ' has run.
    Dim dtReturn As clsDtServiceTasksType
    Try

      'Specify SQL SELECT statement
      Dim strSQL As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"


      'Create SqlCommand to select row from db
      Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand

        With cmdToExecute

          'Set SqlCommand's SQL and timeout
          .CommandText = strSQL
          .CommandTimeout = 30
          'Add data adapter and place data into data table
          Using adpToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

            dtReturn = New clsDtServiceTasksType
            adpToFill.Fill(dtReturn)

          End Using 'adpToFill

        End With 'cmdToExecute

      End Using 'cmdToExecute
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try

    Return dtReturn

  End Function

  ''' <summary>
  ''' strOrderBy is appended verbatim after ORDER BY and must be a valid sort list, such as
  ''' "[fldServiceTasksTypeDescription] DESC". An empty string leaves the rows unsorted.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtServiceTasksType

    Dim dtReturn As clsDtServiceTasksType
    Try

      'Specify SQL SELECT statement
      Dim strSQL As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]" & " ORDER BY " & OrderByTerm(strOrderBy)


      'Create SqlCommand to select row from db
      Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand

        With cmdToExecute

          'Set SqlCommand's SQL and timeout
          .CommandText = strSQL
          .CommandTimeout = 30
          'Add data adapter and place data into data table
          Using adpToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

            dtReturn = New clsDtServiceTasksType
            adpToFill.Fill(dtReturn)

          End Using 'adpToFill

        End With 'cmdToExecute

      End Using 'cmdToExecute
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try

    Return dtReturn

  End Function

  ''' <summary>
  ''' Table form of the '=' filter. Names map to columns by the same rule as GetDataRow, but all
  ''' matching rows are returned. With no parameters the whole table is returned.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
   ByVal ParamArray aspParams() As SqlParameter) As clsDtServiceTasksType

    Dim dtReturn As clsDtServiceTasksType
    Try

      'Specify SQL SELECT statement
      Dim strSQL As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"
      'Create a list to hold the filters
      Dim alFilters As New List(Of String)

      'Loop through each parameter and create filter
      For Each spParam As SqlParameter In aspParams

        'Verify parameter name starts with '@'
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        'Add to the filter list
        alFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

      Next

      'Verify alFilters is not empty
      If alFilters.Count > 0 Then

        'Convert alFilters into string and add to strSQL
        strSQL &= " WHERE " & String.Join(" AND ", alFilters.ToArray)

      End If

      'Create SqlCommand to select row from db
      Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
        With cmdToExecute
          'Set SqlCommand's SQL and timeout
          .CommandText = strSQL
          .CommandTimeout = 30
          'Add parameters to SqlCommand
          .Parameters.AddRange(aspParams)

          'Add data adapter and place data into data table
          Using adpToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

            dtReturn = New clsDtServiceTasksType
            adpToFill.Fill(dtReturn)

          End Using 'adpToFill

        End With 'cmdToExecute
      End Using 'cmdToExecute
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try

    Return dtReturn

  End Function

  ''' <summary>
  ''' Filters as GetDataTable does, then sorts. ORDER BY must follow WHERE, so strOrderBy is
  ''' appended only after the filter string is complete.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
   ByVal ParamArray aspParams() As SqlParameter) As clsDtServiceTasksType

    Dim dtReturn As clsDtServiceTasksType
    Try

      'Specify SQL SELECT statement
      Dim strSQL As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"
      'Create a list to hold the filters
      Dim alFilters As New List(Of String)

      'Loop through each parameter and create filter
      For Each spParam As SqlParameter In aspParams

        'Verify parameter name starts with '@'
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        'Add to the filter list
        alFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

      Next

      'Verify alFilters is not empty
      If alFilters.Count > 0 Then

        'Convert alFilters into string and add to strSQL
        strSQL &= " WHERE " & String.Join(" AND ", alFilters.ToArray)

      End If

      'Add Order By clause to SQL SELECT statement
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)


      'Create SqlCommand to select row from db
      Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
        With cmdToExecute
          'Set SqlCommand's SQL and timeout
          .CommandText = strSQL
          .CommandTimeout = 30
          'Add parameters to SqlCommand
          .Parameters.AddRange(aspParams)

          'Add data adapter and place data into data table
          Using adpToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

            dtReturn = New clsDtServiceTasksType
            adpToFill.Fill(dtReturn)

          End Using 'adpToFill

        End With 'cmdToExecute
      End Using 'cmdToExecute
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try

    Return dtReturn

  End Function

  ''' <summary>
  ''' Table form of GetDataRowLike: String values use LIKE with caller-supplied wildcards, and other
  ''' values use '='.
  ''' </summary>
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
   ByVal ParamArray aspParams() As SqlParameter) As clsDtServiceTasksType

    Dim dtReturn As clsDtServiceTasksType
    Try

      'Specify SQL SELECT statement
      Dim strSQL As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"
      'Create a list to hold the filters
      Dim alFilters As New List(Of String)

      'Loop through each parameter and create filter
      For Each spParam As SqlParameter In aspParams

        'Verify parameter name starts with '@'
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        'Add to the filter list
        If TypeOf spParam.Value Is String Then
          ' For example, "@fldServiceTasksTypeDescription" with the value "%Valve%" gives
          ' "[fldServiceTasksTypeDescription] LIKE @fldServiceTasksTypeDescription", which matches
          ' any description containing "Valve".
          alFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          alFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If

      Next


      'Verify alFilters is not empty
      If alFilters.Count > 0 Then

        'Convert alFilters into string and add to strSQL
        strSQL &= " WHERE " & String.Join(" AND ", alFilters.ToArray)

      End If

      'Create SqlCommand to select row from db
      Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
        With cmdToExecute
          'Set SqlCommand's SQL and timeout
          .CommandText = strSQL
          .CommandTimeout = 30
          'Add parameters to SqlCommand
          .Parameters.AddRange(aspParams)

          'Add data adapter and place data into data table
          Using adpToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

            dtReturn = New clsDtServiceTasksType
            adpToFill.Fill(dtReturn)

          End Using
        End With
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try

    Return dtReturn

  End Function

  ''' <summary>
  ''' GetDataTableLike with strOrderBy appended after the WHERE clause, under the same rules as
  ''' GetDataTableSort.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
   ByVal ParamArray aspParams() As SqlParameter) As clsDtServiceTasksType

    Dim dtReturn As clsDtServiceTasksType
    Try

      'Specify SQL SELECT statement
      Dim strSQL As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"
      'Create a list to hold the filters
      Dim alFilters As New List(Of String)

      'Loop through each parameter and create filter
      For Each spParam As SqlParameter In aspParams

        'Verify parameter name starts with '@'
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        'Add to the filter list
        If TypeOf spParam.Value Is String Then
          alFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          alFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If

      Next


      'Verify alFilters is not empty
      If alFilters.Count > 0 Then

        'Convert alFilters into string and add to strSQL
        strSQL &= " WHERE " & String.Join(" AND ", alFilters.ToArray)

      End If

      'Add Order By clause to SQL SELECT statement
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      'Create SqlCommand to select row from db
      Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
        With cmdToExecute
          'Set SqlCommand's SQL and timeout
          .CommandText = strSQL
          .CommandTimeout = 30
          'Add parameters to SqlCommand
          .Parameters.AddRange(aspParams)

          'Add data adapter and place data into data table
          Using adpToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

            dtReturn = New clsDtServiceTasksType
            adpToFill.Fill(dtReturn)

          End Using
        End With
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try

    Return dtReturn

  End Function

  ''' <summary>
  ''' Same ID lookup as GetDataRow, but returned as a table, which is empty when the ID does not
  ''' exist.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
    ByVal lngfldServiceTasksTypeID As Long _
    ) As clsDtServiceTasksType

    Dim dtReturn As clsDtServiceTasksType
    Try

      'Specify SQL SELECT statement
      Dim strSQL As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType] WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"

      'Create SqlCommand to select row from db
      Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
        With cmdToExecute
          'Set SqlCommand's SQL and timeout
          .CommandText = strSQL
          .CommandTimeout = 30
          'Create parameters and add them to SqlCommand, as necessary
          .Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)

          'Add data adapter and place data into data table
          Using adpToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

            dtReturn = New clsDtServiceTasksType
            adpToFill.Fill(dtReturn)

          End Using 'adpToFill

        End With 'cmdToExecute

      End Using 'cmdToExecute
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try

    Return dtReturn

  End Function

  ''' <summary>
  ''' The sort applies only among the rows that carry this ID.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
    ByVal lngfldServiceTasksTypeID As Long _
  ) As clsDtServiceTasksType

    Dim dtReturn As clsDtServiceTasksType
    Try

      'Specify SQL SELECT statement
      Dim strSQL As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType] WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID" & " ORDER BY " & OrderByTerm(strOrderBy)

      'Create SqlCommand to select row from db
      Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
        With cmdToExecute
          'Set SqlCommand's SQL and timeout
          .CommandText = strSQL
          .CommandTimeout = 30
          'Create parameters and add them to SqlCommand, as necessary
          .Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)

          'Add data adapter and place data into data table
          Using adpToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

            dtReturn = New clsDtServiceTasksType
            adpToFill.Fill(dtReturn)

          End Using 'adpToFill

        End With 'cmdToExecute

      End Using 'cmdToExecute
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try

    Return dtReturn

  End Function

  ''' <summary>
  ''' Fills a new typed data set with every row, unsorted.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsServiceTasksType

    Dim dsReturn As clsDsServiceTasksType
    Try

      'Specify SQL SELECT statement
      Dim strSQL As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"


      'Create SqlCommand to select row from db
      Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand

        With cmdToExecute

          'Set SqlCommand's SQL and timeout
          .CommandText = strSQL
          .CommandTimeout = 30

          'Add data adapter and place data into dataset
          Using adpToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

            dsReturn = New clsDsServiceTasksType()
            ' Fill puts the rows into the data set table named "ServiceTasksType", adding that
            ' table if the data set has none by that name.
            adpToFill.Fill(dsReturn, "ServiceTasksType")

          End Using 'adpToFill

        End With 'cmdToExecute

      End Using 'cmdToExecute
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try

    Return dsReturn

  End Function

  ''' <summary>
  ''' Data set form of GetDataTableSort; strOrderBy follows the same rules.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsServiceTasksType

    Dim dsReturn As clsDsServiceTasksType
    Try

      'Specify SQL SELECT statement
      Dim strSQL As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]" & " ORDER BY " & OrderByTerm(strOrderBy)


      'Create SqlCommand to select row from db
      Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand

        With cmdToExecute

          'Set SqlCommand's SQL and timeout
          .CommandText = strSQL
          .CommandTimeout = 30

          'Add data adapter and place data into dataset
          Using adpToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

            dsReturn = New clsDsServiceTasksType()
            adpToFill.Fill(dsReturn, "ServiceTasksType")

          End Using 'adpToFill

        End With 'cmdToExecute

      End Using 'cmdToExecute
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try

    Return dsReturn

  End Function

  ''' <summary>
  ''' Data set form of the '=' filter. Parameter names must match column names, as in GetDataRow.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
   ByVal ParamArray aspParams() As SqlParameter) As clsDsServiceTasksType

    Dim dsReturn As clsDsServiceTasksType
    Try

      'Specify SQL SELECT statement
      Dim strSQL As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"
      'Create a list to hold the filters
      Dim alFilters As New List(Of String)

      'Loop through each parameter and create filter
      For Each spParam As SqlParameter In aspParams

        'Verify parameter name starts with '@'
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        'Add to the filter list
        alFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

      Next

      'Verify alFilters is not empty
      If alFilters.Count > 0 Then

        'Convert alFilters into string and add to strSQL
        strSQL &= " WHERE " & String.Join(" AND ", alFilters.ToArray)

      End If

      'Create SqlCommand to select row from db
      Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
        With cmdToExecute
          'Set SqlCommand's SQL and timeout
          .CommandText = strSQL
          .CommandTimeout = 30
          'Add parameters to SqlCommand
          .Parameters.AddRange(aspParams)

          'Add data adapter and place data into dataset
          Using adpToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

            dsReturn = New clsDsServiceTasksType()
            adpToFill.Fill(dsReturn, "ServiceTasksType")

          End Using 'adpToFill

        End With 'cmdToExecute
      End Using 'cmdToExecute
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try

    Return dsReturn

  End Function

  ''' <summary>
  ''' Filters, then appends strOrderBy after the WHERE clause, and fills the "ServiceTasksType"
  ''' table of the data set.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
   ByVal ParamArray aspParams() As SqlParameter) As clsDsServiceTasksType

    Dim dsReturn As clsDsServiceTasksType
    Try

      'Specify SQL SELECT statement
      Dim strSQL As String = "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] FROM [ServiceTasksType]"
      'Create a list to hold the filters
      Dim alFilters As New List(Of String)

      'Loop through each parameter and create filter
      For Each spParam As SqlParameter In aspParams

        'Verify parameter name starts with '@'
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        'Add to the filter list
        alFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

      Next

      'Verify alFilters is not empty
      If alFilters.Count > 0 Then

        'Convert alFilters into string and add to strSQL
        strSQL &= " WHERE " & String.Join(" AND ", alFilters.ToArray)

      End If

      'Add Order By clause to SQL SELECT statement
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      'Create SqlCommand to select row from db
      Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
        With cmdToExecute
          'Set SqlCommand's SQL and timeout
          .CommandText = strSQL
          .CommandTimeout = 30
          'Add parameters to SqlCommand
          .Parameters.AddRange(aspParams)

          'Add data adapter and place data into dataset
          Using adpToFill As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

            dsReturn = New clsDsServiceTasksType()
            adpToFill.Fill(dsReturn, "ServiceTasksType")

          End Using 'adpToFill

        End With 'cmdToExecute
      End Using 'cmdToExecute
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: Error retrieving data from table ""ServiceTasksType"": " & ex.Message, ex)
    End Try

    Return dsReturn

  End Function
#End Region

End Class
