Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbProductType

#Region " Constants "
#End Region

#Region " ValidateOrderBy "
#End Region

#Region " GetDataSetSort "
  ''' <summary>
  ''' Builds one equality condition per parameter, sorts by strOrderBy, and fills a new data set on
  ''' a connection that is opened and disposed here. The command waits at most 15 seconds, half the
  ''' SqlCommand default of 30. The parameter objects are added to this command's parameter
  ''' collection. A SqlParameter can belong to only one collection at a time, so pass new instances
  ''' on each call rather than reusing them.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductType
    '********************************************************************************************
    'Description:  Return a ProductType DataSet, sorted, limited by the specified parameters
    '
    'Parameters:   strOrderBy - the order by column names
    '              aspParams - the array of parameters
    '
    'Returns:      clsRalbetoDsProductType - The ProductType dataset
    '
    'Modification history:
    '
    ' Date      Reason
    ' 10/01/10  Simplified and made sql command text multiline
    '********************************************************************************************
    Try
      Dim strSql As String
      Dim sdp As SqlParameter
      Dim aWhere As New List(Of String)

      strSql = "SELECT " & _
                  "[ProductTypeID], " & _
                  "[ProductType] " & _
               "FROM [ProductType]"

      'loop thru array of SqlParameter elements
      For Each sdp In aspParams
        ' The parameter name is used twice: as the placeholder bound by AddRange, and without its
        ' "@" as the column to compare. Without this check, a name such as "ProductType" would
        ' produce "[ProductType] = ProductType", which compares the column with itself instead of
        ' with the value.
        If Not sdp.ParameterName.StartsWith("@") Then
          ' This is thrown inside the Try block, so the caller receives it as the InnerException
          ' of the wrapper below.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sdp.ParameterName)
        End If
        ' For example, "@ProductTypeID" gives "[ProductTypeID] = @ProductTypeID". Trim removes "@"
        ' from both ends, so the rest of the name must be the exact column name.
        aWhere.Add("[" & sdp.ParameterName.Trim("@"c) & "] = " & sdp.ParameterName)
      Next

      'combine elements into where clause if applicable
      If aWhere.Count > 0 Then
        ' Conditions are joined with AND, so a row must match every parameter. With no parameters
        ' there is no WHERE clause and the whole table is returned.
        strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")
      End If

      'add sort
      strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

      'create connection
      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

        'open connection
        scConnection.Open()

        'create command
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

          'set command timeout
          scCommand.CommandTimeout = 15

          'add the parameters
          scCommand.Parameters.AddRange(aspParams)

          'create new adapter
          Using scAdapter As New SqlClient.SqlDataAdapter(scCommand)

            'Create new DataSet To fill 
            GetDataSetSort = New clsRalbetoDsProductType

            'Fill DataSet with data adapter
            scAdapter.Fill(GetDataSetSort, FieldNameProductType)
          End Using
        End Using

        'close connection
        scConnection.Close()
        'end connection using 
      End Using

      'throw exception to calling sub
    Catch ex As Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not reported as a data error by the catch
      ' below.
      Throw
    Catch ex As Exception

      'throw exception to calling routine
      Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table """ & FieldNameProductType & """: " & ex.Message, ex)
    End Try
  End Function
#End Region

#Region " GetDataSetLike "
  ''' <summary>
  ''' Same as the exact-match form, except that string values are compared with LIKE. There is no
  ''' ORDER BY, so row order is left to SQL Server.
  ''' </summary>
  Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductType
    '********************************************************************************************
    'Description:  Return a ProductType DataSet, unsorted, limited by the specified parameters
    '
    'Parameters:   aspParams - the array of parameters
    '               
    '
    'Returns:      clsRalbetoDsProductType - The ProductType dataset
    '
    'Modification history:
    '
    ' Date      Reason
    ' 10/01/10  Simplified and made sql command text multiline
    '********************************************************************************************
    Try
      Dim strSql As String
      Dim sdp As SqlParameter
      Dim aWhere As New List(Of String)

      strSql = "SELECT " & _
                  "[ProductTypeID], " & _
                  "[ProductType] " & _
               "FROM [ProductType]"

      'loop thru array of SqlParameter elements
      For Each sdp In aspParams
        If Not sdp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sdp.ParameterName)
        End If
        ' Only a String value gets LIKE; numbers, Nothing and DBNull.Value fall through to "=".
        ' The test reads Value at call time, so a numeric ID passed as a string is compared with
        ' LIKE. The caller supplies any wildcards: "Fin%" matches every name starting with Fin,
        ' while a value with no % or _ contains no wildcards.
        If TypeOf sdp.Value Is String Then
          aWhere.Add("[" & sdp.ParameterName.Trim("@"c) & "] LIKE " & sdp.ParameterName)
        Else
          aWhere.Add("[" & sdp.ParameterName.Trim("@"c) & "] = " & sdp.ParameterName)
        End If
      Next

      'combine elements into where clause if applicable
      If aWhere.Count > 0 Then
        strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")
      End If

      'create connection
      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

        'open connection
        scConnection.Open()

        'create command
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

          'set command timeout
          scCommand.CommandTimeout = 15

          'add the parameters
          scCommand.Parameters.AddRange(aspParams)

          'create new adapter
          Using scAdapter As New SqlClient.SqlDataAdapter(scCommand)

            'Create new DataSet To fill 
            GetDataSetLike = New clsRalbetoDsProductType

            'Fill DataSet with data adapter
            scAdapter.Fill(GetDataSetLike, FieldNameProductType)
          End Using
        End Using

        'close connection
        scConnection.Close()
        'end connection using 
      End Using

      'throw exception to calling sub
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception

      'throw exception to calling routine
      Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table """ & FieldNameProductType & """: " & ex.Message, ex)
    End Try
  End Function
#End Region

#Region " GetDataSetLikeSort "
  ''' <summary>
  ''' Combines the LIKE rule of GetDataSetLike with the ORDER BY of GetDataSetSort. The same rule
  ''' about fresh parameter instances applies.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductType
    '********************************************************************************************
    'Description:  Return a ProductType DataSet, sorted, limited by the specified parameters
    '
    'Parameters:   strOrderBy - the order by column names
    '              aspParams - the array of parameters
    '
    'Returns:      clsRalbetoDsProductType - The ProductType dataset
    '
    'Modification history:
    '
    ' Date      Reason
    ' 10/01/10  Simplified and made sql command text multiline
    '********************************************************************************************
    Try
      Dim strSql As String
      Dim sdp As SqlParameter
      Dim aWhere As New List(Of String)

      strSql = "SELECT " & _
                  "[ProductTypeID], " & _
                  "[ProductType] " & _
               "FROM [ProductType]"

      'loop thru array of SqlParameter elements
      For Each sdp In aspParams
        If Not sdp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sdp.ParameterName)
        End If
        ' String values get LIKE and everything else gets "=", as in GetDataSetLike.
        If TypeOf sdp.Value Is String Then
          aWhere.Add("[" & sdp.ParameterName.Trim("@"c) & "] LIKE " & sdp.ParameterName)
        Else
          aWhere.Add("[" & sdp.ParameterName.Trim("@"c) & "] = " & sdp.ParameterName)
        End If
      Next

      'combine elements into where clause if applicable
      If aWhere.Count > 0 Then
        strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")
      End If

      'add sort
      strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

      'create connection
      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

        'open connection
        scConnection.Open()

        'create command
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

          'set command timeout
          scCommand.CommandTimeout = 15

          'add the parameters
          scCommand.Parameters.AddRange(aspParams)

          'create new adapter
          Using scAdapter As New SqlClient.SqlDataAdapter(scCommand)

            'Create new DataSet To fill 
            GetDataSetLikeSort = New clsRalbetoDsProductType

            'Fill DataSet with data adapter
            scAdapter.Fill(GetDataSetLikeSort, FieldNameProductType)
          End Using
        End Using

        'close connection
        scConnection.Close()
        'end connection using 
      End Using

      'throw exception to calling sub
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception

      'throw exception to calling routine
      Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table """ & FieldNameProductType & """: " & ex.Message, ex)
    End Try
  End Function
#End Region

#Region " GetDataSet Using Primary Key "
  ''' <summary>
  ''' Looks up one ID on a connection that is opened and disposed here. An ID with no match gives a
  ''' data set with no rows, not Nothing.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal intProductTypeID As Integer) As clsRalbetoDsProductType
    '********************************************************************************************
    'Description:  Return a  ProductType DataSet using the specified primary key(s)
    '
    'Parameters:   intProductTypeID
    '               
    'Returns:      clsRalbetoDsProductType - The ProductType dataset
    '
    'Modification history:
    '
    ' Date      Reason
    ' 10/01/10  Simplified and made sql command text multiline
    '********************************************************************************************
    Try
      Dim strSql As String

      strSql = "SELECT " & _
                  "[ProductTypeID], " & _
                  "[ProductType] " & _
               "FROM " & "[ProductType]" & " " & _
               "WHERE [ProductTypeID] = @ProductTypeID"

      'create connection
      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

        'open connection
        scConnection.Open()

        'create command
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

          'set command timeout
          scCommand.CommandTimeout = 15

          'Add all parameters              
          scCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)

          'create new adapter
          Using scAdapter As New SqlClient.SqlDataAdapter(scCommand)

            'Create new DataSet To fill 
            GetDataSet = New clsRalbetoDsProductType

            'Fill DataSet with data adapter
            scAdapter.Fill(GetDataSet, FieldNameProductType)
          End Using
        End Using

        'close connection
        scConnection.Close()
        'end connection using 
      End Using

      'throw exception to calling sub
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception

      'throw exception to calling routine
      Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table """ & FieldNameProductType & """: " & ex.Message, ex)
    End Try
  End Function
#End Region

#Region " GetDataSet Using Primary Key Sort "
''' <summary>
''' Passing an Integer as the second argument selects this overload rather than the ParamArray form.
''' Because the filter is on the ID, the sort only affects the result when more than one row carries
''' that ID.
''' </summary>
Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intProductTypeID As Integer) As clsRalbetoDsProductType
  '********************************************************************************************
  'Description:  Return a  ProductType DataSet using the specified primary key(s)
  '
  'Parameters:   strOrderBy - the order by column names
  '              intProductTypeID
  '               
  'Returns:      clsRalbetoDsProductType - The ProductType dataset
  '
  'Modification history:
  '
  ' Date      Reason
  ' 10/01/10  Simplified and made sql command text multiline
  '********************************************************************************************
  Try
    Dim strSql As String

    ' ValidateOrderBy runs while the text is built, before any connection is opened. A rejected
    ' sort clause therefore fails without a round trip to the database.
    strSql = "SELECT " & _
                "[ProductTypeID], " & _
                "[ProductType] " & _
             "FROM " & "[ProductType]" & " " & _
             "WHERE [ProductTypeID] = @ProductTypeID ORDER BY " & ValidateOrderBy(strOrderBy)

    'create connection
    Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

      'open connection
      scConnection.Open()

      'create command
      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

        'set command timeout
        scCommand.CommandTimeout = 15

        'Add all parameters              
        scCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)

        'create new adapter
        Using scAdapter As New SqlClient.SqlDataAdapter(scCommand)

          'Create new DataSet To fill 
          GetDataSetSort = New clsRalbetoDsProductType

          'Fill DataSet with data adapter
          scAdapter.Fill(GetDataSetSort, FieldNameProductType)
        End Using
      End Using

      'close connection
      scConnection.Close()
      'end connection using 
    End Using

    'throw exception to calling sub
  Catch ex As Threading.ThreadAbortException
    Throw
  Catch ex As Exception

    'throw exception to calling routine
    Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table """ & FieldNameProductType & """: " & ex.Message, ex)
  End Try
  End Function
#End Region

#Region " GetRecord Using Primary Key "
  ''' <summary>
  ''' Runs the same query and returns the same result as GetDataSet(Integer); only the method name
  ''' in the error message differs.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal intProductTypeID As Integer) As clsRalbetoDsProductType
    '********************************************************************************************
    'Description:  Return a ProductType DataSet using the specified primary key(s)
    '
    'Parameters:   intProductTypeID
    '               
    'Returns:      clsRalbetoDsProductType - The ProductType dataset
    '               
    'Modification history:
    '
    ' Date      Reason
    ' 10/01/10  Simplified and made sql command text multiline
    '********************************************************************************************
    Try
      Dim strSql As String

      strSql = "SELECT " & _
                  "[ProductTypeID], " & _
                  "[ProductType] " & _
               "FROM " & "[ProductType]" & " " & _
               "WHERE [ProductTypeID] = @ProductTypeID"

      'create connection
      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

        'open connection
        scConnection.Open()

        'create command
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

          'set command timeout
          scCommand.CommandTimeout = 15

          'Add all parameters              
          scCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)

          'create new adapter
          Using scAdapter As New SqlClient.SqlDataAdapter(scCommand)

            'Create new DataSet To fill 
            GetRecord = New clsRalbetoDsProductType

            'Fill DataSet with data adapter
            scAdapter.Fill(GetRecord, FieldNameProductType)
          End Using
        End Using

        'close connection
        scConnection.Close()
        'end connection using 
      End Using

      'throw exception to calling sub
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception

      'throw exception to calling routine
      Throw New ApplicationException("clsRalbetoDbProductType.GetRecord: Error retrieving data from table """ & FieldNameProductType & """: " & ex.Message, ex)
    End Try
  End Function
#End Region

#Region " GetRecord "
  ''' <summary>
  ''' Exact-match filter like GetDataSetSort, but unsorted. Despite the name it can return many
  ''' rows, and calling it with no parameters returns the whole table.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductType
    '********************************************************************************************
    'Description:  Returns a ProductType DataSet using the specified parameters
    '
    'Parameters:   aspParams - the array of parameters
    '               
    'Returns:      clsRalbetoDsProductType - The ProductType dataset
    '               
    'Modification history:
    '
    ' Date      Reason
    ' 10/01/10  Simplified and made sql command text multiline
    '********************************************************************************************
    Try
      Dim strSql As String
      Dim sdp As SqlParameter
      Dim aWhere As New List(Of String)

      strSql = "SELECT " & _
                  "[ProductTypeID], " & _
                  "[ProductType] " & _
               "FROM [ProductType]"

      'loop thru array of SqlParameter elements
      For Each sdp In aspParams
        If Not sdp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sdp.ParameterName)
        End If
        ' For example, "@ProductType" gives "[ProductType] = @ProductType".
        aWhere.Add("[" & sdp.ParameterName.Trim("@"c) & "] = " & sdp.ParameterName)
      Next

      'combine elements into where clause if applicable
      If aWhere.Count > 0 Then
        strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")
      End If

      'create connection
      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

        'open connection
        scConnection.Open()

        'create command
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

          'set command timeout
          scCommand.CommandTimeout = 15

          'add the parameters
          scCommand.Parameters.AddRange(aspParams)

          'create new adapter
          Using scAdapter As New SqlClient.SqlDataAdapter(scCommand)

            'Create new DataSet To fill 
            GetRecord = New clsRalbetoDsProductType

            'Fill DataSet with data adapter
            scAdapter.Fill(GetRecord, FieldNameProductType)
          End Using
        End Using

        'close connection
        scConnection.Close()
        'end connection using 
      End Using

      'throw exception to calling sub
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception

      'throw exception to calling routine
      Throw New ApplicationException("clsRalbetoDbProductType.GetRecord: Error retrieving data from table """ & FieldNameProductType & """: " & ex.Message, ex)
    End Try
  End Function
#End Region

#Region " GetRecordLike "
  ''' <summary>
  ''' Uses LIKE for string values, as in GetDataSetLike. It can return many rows and has no ORDER
  ''' BY.
  ''' </summary>
  Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductType
    '********************************************************************************************
    'Description:  Returns a ProductType DataSet using the specified parameters
    '
    'Parameters:   aspParams - the array of parameters
    '               
    'Returns:      clsRalbetoDsProductType - The ProductType dataset
    '               
    'Modification history:
    '
    ' Date      Reason
    ' 10/01/10  Simplified and made sql command text multiline
    '********************************************************************************************
    Try
      Dim strSql As String
      Dim sdp As SqlParameter
      Dim aWhere As New List(Of String)

      strSql = "SELECT " & _
                  "[ProductTypeID], " & _
                  "[ProductType] " & _
               "FROM [ProductType]"

      'loop thru array of SqlParameter elements
      For Each sdp In aspParams
        If Not sdp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sdp.ParameterName)
        End If
        ' Any % or _ in a string value is treated as a wildcard, so the caller must include them
        ' on purpose.
        If TypeOf sdp.Value Is String Then
          aWhere.Add("[" & sdp.ParameterName.Trim("@"c) & "] LIKE " & sdp.ParameterName)
        Else
          aWhere.Add("[" & sdp.ParameterName.Trim("@"c) & "] = " & sdp.ParameterName)
        End If
      Next

      'combine elements into where clause if applicable
      If aWhere.Count > 0 Then
        strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")
      End If

      'create connection
      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

        'open connection
        scConnection.Open()

        'create command
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

          'set command timeout
          scCommand.CommandTimeout = 15

          'add the parameters
          scCommand.Parameters.AddRange(aspParams)

          'create new adapter
          Using scAdapter As New SqlClient.SqlDataAdapter(scCommand)

            'Create new DataSet To fill 
            GetRecordLike = New clsRalbetoDsProductType

            'Fill DataSet with data adapter
            scAdapter.Fill(GetRecordLike, FieldNameProductType)
          End Using
        End Using

        'close connection
        scConnection.Close()
        'end connection using 
      End Using

      'throw exception to calling sub
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception

      'throw exception to calling routine
      Throw New ApplicationException("clsRalbetoDbProductType.GetRecord: Error retrieving data from table """ & FieldNameProductType & """: " & ex.Message, ex)
    End Try
  End Function
#End Region

#Region " GetDataRow Using Open Connection "
  ''' <summary>
  ''' Uses the caller's connection and never closes or disposes it. Fill opens a closed connection
  ''' for the duration of the call and closes it again, and leaves an already open connection open.
  ''' The command waits at most 15 seconds.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDrProductType
    '********************************************************************************************
    'Description:  Return a ProductType data row, unsorted, using the specified connection
    '
    'Parameters:   scConnection - the open connection
    '
    'Returns:      clsRalbetoDrProductType - the first ProductType row
    '               
    'Modification history:
    '
    ' Date      Reason
    ' 10/01/10  Simplified and made sql command text multiline
    '********************************************************************************************
    Try
      Dim strSql As String

      strSql = "SELECT " & _
                  "[ProductTypeID], " & _
                  "[ProductType] " & _
               "FROM [ProductType]"

      'create command
      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

        'set command timeout
        scCommand.CommandTimeout = 15

        'create new adapter
        Using scAdapter As New SqlClient.SqlDataAdapter(scCommand)

          'create new datatable
          Using dtcTable As New clsRalbetoDtProductType

            'fill datatable using data adapter
            scAdapter.Fill(dtcTable)

            'return row if any found
            If dtcTable.Rows.Count > 0 Then
              ' Returns Nothing when the table is empty, because the function's return value is
              ' never set on that path. The cast requires the typed table to build its rows as
              ' clsRalbetoDrProductType. With no WHERE or ORDER BY, which row comes first is up to SQL
              ' Server.
              GetDataRow = DirectCast(dtcTable.Rows(0), clsRalbetoDrProductType)
            End If
          End Using
        End Using
      End Using

      'throw exception to calling sub
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception

      'throw exception to calling routine
      Throw New ApplicationException("clsRalbetoDbProductType.GetDataRow: Error retrieving data from table """ & FieldNameProductType & """: " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Exact-match filter on the caller's connection, returning only the first matching row or
  ''' Nothing. Calling GetDataRow(connection) with no parameters selects the overload above, which
  ''' runs the same unfiltered query.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrProductType
    '********************************************************************************************
    'Description:  Return a ProductType data row, unsorted, limited by the specified parameters,
    '              using the specified connection
    '
    'Parameters:   scConnection - the open connection
    '              aspParams - the array of selection parameters
    '
    'Returns:      clsRalbetoDrProductType - the first ProductType row
    ' 
    '
    'Modification history:
    '
    ' Date      Reason
    ' 10/01/10  Simplified and made sql command text multiline
    '********************************************************************************************
    Try
      Dim strSql As String
      Dim sdp As SqlParameter
      Dim aWhere As New List(Of String)

      strSql = "SELECT " & _
                  "[ProductTypeID], " & _
                  "[ProductType] " & _
               "FROM [ProductType]"

      'loop thru array of SqlParameter elements
      For Each sdp In aspParams
        If Not sdp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sdp.ParameterName)
        End If
        ' Each parameter adds one AND condition in the form "[Column] = @Column".
        aWhere.Add("[" & sdp.ParameterName.Trim("@"c) & "] = " & sdp.ParameterName)
      Next

      'combine elements into where clause if applicable
      If aWhere.Count > 0 Then
        strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")
      End If

      'create command
      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

        'set command timeout
        scCommand.CommandTimeout = 15

        'add the parameters
        scCommand.Parameters.AddRange(aspParams)

        'create new adapter
        Using scAdapter As New SqlClient.SqlDataAdapter(scCommand)

          'create new datatable
          Using dtcTable As New clsRalbetoDtProductType

            'fill datatable using data adapter
            scAdapter.Fill(dtcTable)

            'return row if any found
            If dtcTable.Rows.Count > 0 Then
              ' Any further matching rows are discarded. With no ORDER BY, which row is kept is
              ' not defined.
              GetDataRow = DirectCast(dtcTable.Rows(0), clsRalbetoDrProductType)
            End If
          End Using
        End Using
      End Using

      'throw exception to calling sub
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception

      'throw exception to calling routine
      Throw New ApplicationException("clsRalbetoDbProductType.GetDataRow: Error retrieving data from table """ & FieldNameProductType & """: " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' LIKE version of GetDataRow for string values, returning only the first match or Nothing.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrProductType
    '********************************************************************************************
    'Description:  Return a ProductType data row, unsorted, limited by the specified parameters,
    '              using the specified connection
    '
    'Parameters:   scConnection - the open connection
    '              aspParams - the array of selection parameters
    '
    'Returns:      clsRalbetoDrProductType - the first ProductType row
    ' 
    '
    'Modification history:
    '
    ' Date      Reason
    ' 10/01/10  Simplified and made sql command text multiline
    '********************************************************************************************
    Try
      Dim strSql As String
      Dim sdp As SqlParameter
      Dim aWhere As New List(Of String)

      strSql = "SELECT " & _
                  "[ProductTypeID], " & _
                  "[ProductType] " & _
               "FROM [ProductType]"

      'loop thru array of SqlParameter elements
      For Each sdp In aspParams
        If Not sdp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sdp.ParameterName)
        End If
        If TypeOf sdp.Value Is String Then
          ' String values get LIKE and everything else gets "=". Wildcards come from the caller's
          ' value.
          aWhere.Add("[" & sdp.ParameterName.Trim("@"c) & "] LIKE " & sdp.ParameterName)
        Else
          aWhere.Add("[" & sdp.ParameterName.Trim("@"c) & "] = " & sdp.ParameterName)
        End If
      Next

      'combine elements into where clause if applicable
      If aWhere.Count > 0 Then
        strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")
      End If

      'create command
      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

        'set command timeout
        scCommand.CommandTimeout = 15

        'add the parameters
        scCommand.Parameters.AddRange(aspParams)

        'create new adapter
        Using scAdapter As New SqlClient.SqlDataAdapter(scCommand)

          'create new datatable
          Using dtcTable As New clsRalbetoDtProductType

            'fill datatable using data adapter
            scAdapter.Fill(dtcTable)

            'return row if any found
            If dtcTable.Rows.Count > 0 Then
              ' Any further matches are dropped, and their order is not defined.
              GetDataRowLike = DirectCast(dtcTable.Rows(0), clsRalbetoDrProductType)
            End If
          End Using
        End Using
      End Using

      'throw exception to calling sub
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception

      'throw exception to calling routine
      Throw New ApplicationException("clsRalbetoDbProductType.GetDataRow: Error retrieving data from table """ & FieldNameProductType & """: " & ex.Message, ex)
    End Try
  End Function
#End Region

#Region " GetDataRow Using Open Connection And Primary key "
  ''' <summary>
  ''' An Integer second argument selects this overload rather than the ParamArray form. The caller's
  ''' connection is left in the state it was in.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                ByVal intProductTypeID As Integer) As clsRalbetoDrProductType
    '********************************************************************************************
    'Description:  Return a ProductType data row using the specified connection and primary key(s)
    '
    'Parameters:   scConnection - the open connection
    '              intProductTypeID
    '
    'Returns:      clsRalbetoDrProductType - the primary key specified ProductType row
    '               
    'Modification history:
    '
    ' Date      Reason
    ' 10/01/10  Simplified and made sql command text multiline
    '********************************************************************************************
    Try
      Dim strSql As String

      strSql = "SELECT " & _
                  "[ProductTypeID], " & _
                  "[ProductType] " & _
               "FROM [ProductType] " & _
               "WHERE [ProductTypeID] = @ProductTypeID"

      'create command
      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

        'set command timeout
        scCommand.CommandTimeout = 15

        'Add all parameters  
        scCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)

        'create new adapter
        Using scAdapter As New SqlClient.SqlDataAdapter(scCommand)

          'create new datatable
          Using dtcTable As New clsRalbetoDtProductType

            'fill datatable using data adapter
            scAdapter.Fill(dtcTable)

            'return row if any found
            If dtcTable.Rows.Count > 0 Then
              ' Returns Nothing when the ID does not exist.
              GetDataRow = DirectCast(dtcTable.Rows(0), clsRalbetoDrProductType)
            End If
          End Using
        End Using
      End Using

      'throw exception to calling sub
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception

      'throw exception to calling routine
      Throw New ApplicationException("clsRalbetoDbProductType.GetDataRow: Error retrieving data from table """ & FieldNameProductType & """: " & ex.Message, ex)
    End Try
  End Function
#End Region

#Region "  GetDataTable Using Open Connection "
  ''' <summary>
  ''' Returns the whole table, unsorted, using the caller's connection. The caller owns both the
  ''' connection and the returned table.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDtProductType
    '********************************************************************************************
    'Description:  Return a ProductType data table, unsorted, using the specified connection
    '
    'Parameters:   scConnection - the open connection
    '
    'Returns:      clsRalbetoDtProductType - the ProductType datatable
    '               
    'Modification history:
    '
    ' Date      Reason
    ' 10/01/10  Simplified and made sql command text multiline
    '********************************************************************************************
    Try
      Dim strSql As String

      strSql = "SELECT " & _
                  "[ProductTypeID], " & _
                  "[ProductType] " & _
               "FROM [ProductType]"

      'create command
      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

        'set command timeout
        scCommand.CommandTimeout = 15

        'create new adapter
        Using scAdapter As New SqlClient.SqlDataAdapter(scCommand)

          'create new datatable
          GetDataTable = New clsRalbetoDtProductType

          'fill table using data adapter
          scAdapter.Fill(GetDataTable)
        End Using
      End Using
      'throw exception to calling sub
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception

      'throw exception to calling routine
      Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table """ & FieldNameProductType & """: " & ex.Message, ex)
    End Try
  End Function
#End Region

#Region " GetDataTable Using Open Connection and sort order "
  ''' <summary>
  ''' Sorted whole-table read on the caller's connection. An invalid sort clause is rejected before
  ''' Fill touches the connection.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDtProductType
    '********************************************************************************************
    'Description:  Return a ProductType data table, sorted, using the specified connection
    '
    'Parameters:   strOrderBy - the order by column names
    '              scConnection - the open connection
    '
    'Returns:      clsRalbetoDtProductType - the ProductType datatable
    '               
    'Modification history:
    '
    ' Date      Reason
    ' 10/01/10  Simplified and made sql command text multiline
    '********************************************************************************************
    Try
      Dim strSql As String

      ' ValidateOrderBy runs before the command is created, so a rejected clause never reaches SQL
      ' Server.
      strSql = "SELECT " & _
                  "[ProductTypeID], " & _
                  "[ProductType] " & _
               "FROM [ProductType] " & _
               "ORDER BY " & ValidateOrderBy(strOrderBy)

      'create command
      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

        'set command timeout
        scCommand.CommandTimeout = 15

        'create new adapter
        Using scAdapter As New SqlClient.SqlDataAdapter(scCommand)

          'create new datatable
          GetDataTableSort = New clsRalbetoDtProductType

          'fill table using data adapter
          scAdapter.Fill(GetDataTableSort)
        End Using
      End Using
      'throw exception to calling sub
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception

      'throw exception to calling routine
      Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table """ & FieldNameProductType & """: " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Exact-match filter on the caller's connection. With no parameters it behaves like the
  ''' unfiltered GetDataTable above.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtProductType
    '********************************************************************************************
    'Description:  Return a ProductType data table, limited by the specified parameters,
    '              using the specified connection, and unsorted
    '
    'Parameters:   scConnection - the open connection
    '              aspParams - the array of selection parameters
    '
    'Returns:      clsRalbetoDtProductType - the ProductType datatable
    '               
    'Modification history:
    '
    ' Date      Reason
    ' 10/01/10  Simplified and made sql command text multiline
    '********************************************************************************************
    Try
      Dim strSql As String
      Dim sdp As SqlParameter
      Dim aWhere As New List(Of String)

      strSql = "SELECT " & _
                  "[ProductTypeID], " & _
                  "[ProductType] " & _
               "FROM [ProductType]"

      'loop thru array of SqlParameter elements
      For Each sdp In aspParams
        If Not sdp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sdp.ParameterName)
        End If
        ' For example, "@ProductTypeID" gives "[ProductTypeID] = @ProductTypeID".
        aWhere.Add("[" & sdp.ParameterName.Trim("@"c) & "] = " & sdp.ParameterName)
      Next

      'combine elements into where clause if applicable
      If aWhere.Count > 0 Then
        strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")
      End If

      'create command
      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

        'set command timeout
        scCommand.CommandTimeout = 15

        'add the parameters
        scCommand.Parameters.AddRange(aspParams)

        'create new adapter
        Using scAdapter As New SqlClient.SqlDataAdapter(scCommand)

          'create new datatable
          GetDataTable = New clsRalbetoDtProductType

          'fill table using data adapter
          scAdapter.Fill(GetDataTable)
        End Using
      End Using
      'throw exception to calling sub
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception

      'throw exception to calling routine
      Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table """ & FieldNameProductType & """: " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Exact-match filter plus ORDER BY on the caller's connection. Calling it with only a sort
  ''' clause and a connection selects the overload above, which gives the same result.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtProductType
    '********************************************************************************************
    'Description:  Return a ProductType data table, limited by the specified parameters,
    '              using the specified connection, and sorted
    '
    'Parameters:   strOrderBy - the order by column names
    '              scConnection - the open connection
    '              aspParams - the array of selection parameters
    '
    'Returns:      clsRalbetoDtProductType - the ProductType datatable
    '               
    'Modification history:
    '
    ' Date      Reason
    ' 10/01/10  Simplified and made sql command text multiline
    '********************************************************************************************
    Try
      Dim strSql As String
      Dim sdp As SqlParameter
      Dim aWhere As New List(Of String)

      strSql = "SELECT " & _
                  "[ProductTypeID], " & _
                  "[ProductType] " & _
               "FROM [ProductType]"

      'loop thru array of SqlParameter elements
      For Each sdp In aspParams
        If Not sdp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sdp.ParameterName)
        End If
        aWhere.Add("[" & sdp.ParameterName.Trim("@"c) & "] = " & sdp.ParameterName)
      Next

      'combine elements into where clause if applicable
      If aWhere.Count > 0 Then
        ' With no parameters there is no WHERE clause, and the sort applies to the whole table.
        strSql &= " WHERE " & Join(aWhere.ToArray, " AND ")
      End If

      'add sort
      strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

      'create command
      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

        'set command timeout
        scCommand.CommandTimeout = 15

        'add the parameters
        scCommand.Parameters.AddRange(aspParams)

        'create new adapter
        Using scAdapter As New SqlClient.SqlDataAdapter(scCommand)

          'create new datatable
          GetDataTableSort = New clsRalbetoDtProductType

          'fill table using data adapter
          scAdapter.Fill(GetDataTableSort)
        End Using
      End Using
      'throw exception to calling sub
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception

      'throw exception to calling routine
      Throw New ApplicationException("clsRalbetoDbProductType.GetDataTable: Error retrieving data from table """ & FieldNameProductType & """: " & ex.Message, ex)
    End Try
  End Function
#End Region

End Class
