Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbTransactionState
#Region "Methods - Get"


  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This member overload fills a DataTable object ordered by the given sort
  ''' order with a set of records from table "TransactionState". Each column in the 
  ''' primary key is compared to its corresponding argument value for equality.
  ''' </summary>
  ''' <param name="strOrderBy">Sort order in SQL syntax, not including "ORDER BY"</param>
  ''' <param name="lngfldTransactionStateID"></param>
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal lngfldTransactionStateID As Long) As clsDtTransactionState
    ' This returns the typed DataTable itself rather than a DataSet. The ID filter and the checked
    ' sort are both built into the SQL text.
    Try

      ' build SQL statement
      Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], " & _
                             "[fldTransactionStateActive] FROM [TransactionState] " & _
                             "WHERE [fldTransactionStateID] = @fldTransactionStateID" & _
                             " ORDER BY " + CheckOrderBy(strOrderBy)

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          ' The limit is 30 seconds. A slower query raises a SqlException, which the catch below
          ' wraps.
          scCommand.CommandTimeout = 30

          ' AddWithValue infers the type from the Long argument, so the ID is sent as bigint.
          scCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)


          ' Fill loads every returned row into the typed table, which is created fresh on each
          ' call.
          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Create the DataAdapter & DataSet
            GetDataTableSort = New clsDtTransactionState()

            ' Fill the DataSet.
            sdaAdapter.Fill(GetDataTableSort)
          End Using
        End Using

        ' End Using closes the connection on the error path as well. This Close only runs after a
        ' successful fill.
        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' ThreadAbortException is rethrown as it is, so an aborting thread is not reported as a data
      ' error.
      Throw

    Catch ex As Exception
      ' Every other failure, connection and SQL errors included, reaches the caller as an
      ' ApplicationException, with the original kept as InnerException.
      Throw New ApplicationException("clsDbTransactionState.GetDataTable: " & _
              "Error retrieving data from table ""TransactionState"": " & _
              ex.Message, ex)
    End Try

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This member overload fills a DataSet object with a set of records from table
  ''' "TransactionState". Each column in the primary key is compared to its 
  ''' corresponding argument value for equality.
  ''' </summary>
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetDataSet() As clsDsTransactionState
    ' A call to GetDataSet() with no arguments binds to this overload, not the ParamArray one.
    ' Both read the whole table with no defined order.
    Try

      ' build SQL statement
      Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], " & _
                             "[fldTransactionStateActive] FROM [TransactionState]"

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Create the DataAdapter & DataSet
            GetDataSet = New clsDsTransactionState()

            ' Fill the DataSet.
            sdaAdapter.Fill(GetDataSet, "TransactionState")
          End Using
        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbTransactionState.GetDataSet: " & _
              "Error retrieving data from table ""TransactionState"": " & _
              ex.Message, ex)
    End Try

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This member overload fills a DataSet object ordered by the given sort
  ''' order with a set of records from table "TransactionState". Each column in the 
  ''' primary key is compared to its corresponding argument value for equality.
  ''' </summary>
  ''' <param name="strOrderBy">Sort order in SQL syntax, not including "ORDER BY"</param>
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsTransactionState
    Try

      ' build SQL statement
      Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], " & _
                             "[fldTransactionStateActive] FROM [TransactionState]" + _
                             " ORDER BY " + CheckOrderBy(strOrderBy)

      ' The sort order has already passed CheckOrderBy by the time the connection opens.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Create the DataAdapter & DataSet
            GetDataSetSort = New clsDsTransactionState()

            ' Fill the DataSet.
            sdaAdapter.Fill(GetDataSetSort, "TransactionState")
          End Using
        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbTransactionState.GetDataSet: " & _
              "Error retrieving data from table ""TransactionState"": " & _
              ex.Message, ex)
    End Try

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This member overload fills a DataSet object with a set of records from table
  ''' "TransactionState". The given "Where" parameters are concatenated with the "AND"
  ''' operator when constructing the "Where" clause.
  ''' </summary>
  ''' <param name="aspParams">One or more SQL "Where" parameters and values.  Each
  ''' parameter name must match its corresponding column name in the table, with a
  ''' leading "@" character.  Example:  ... GetDataSet(New SqlParameter("@LastName", "Jones"))</param>
  '''  
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsTransactionState
    ' Each parameter becomes an "=" test, and the tests are joined with AND.
    Try
      ' build SQL statement
      Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], " & _
                             "[fldTransactionStateActive] FROM [TransactionState]"

      ' add parameters if given
      Dim sbParamConcats As New List(Of String)
      ' With no parameters the WHERE clause is left out and every row is returned. Passing Nothing
      ' in place of the array fails in this loop and reaches the caller as the wrapped
      ' ApplicationException.
      For Each spCurrent As SqlParameter In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                         "Parameter: " & spCurrent.ParameterName)
        End If
        ' The column name is the parameter name with every leading and trailing "@" removed. For
        ' example, "@fldTransactionStateActive" gives "[fldTransactionStateActive] =
        ' @fldTransactionStateActive", so each name must equal a column of the table.
        sbParamConcats.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & _
                           "] = " & spCurrent.ParameterName)
      Next
      If sbParamConcats.Count > 0 Then
        ' The WHERE clause is added only when at least one parameter was given.
        strSql &= " WHERE " & Join(sbParamConcats.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          ' A SqlParameter can belong to only one command's collection, and disposing the command
          ' does not release it. Callers therefore pass new parameter objects on every call.
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Create the DataAdapter & DataSet
            GetDataSet = New clsDsTransactionState()

            ' Fill the DataSet.
            sdaAdapter.Fill(GetDataSet, "TransactionState")
          End Using
        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbTransactionState.GetDataSet: " & _
              "Error retrieving data from table ""TransactionState"": " & _
              ex.Message, ex)
    End Try

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This member overload fills a DataSet object ordered by the given sort
  ''' order with a set of records from table "TransactionState". The given "Where" 
  ''' parameters are concatenated with the "AND" operator when constructing the 
  ''' "Where" clause.
  ''' </summary>
  ''' <param name="strOrderBy">Sort order in SQL syntax, not including "ORDER BY"</param>
  ''' <param name="aspParams">One or more SQL "Where" parameters and values.  Each
  ''' parameter name must match its corresponding column name in the table, with a
  ''' leading "@" character.  Example:  ... GetDataSet(New SqlParameter("@LastName", "Jones"))</param>
  '''  
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsTransactionState
    ' The filter is built as in GetDataSet, and the checked sort order is appended after it.
    Try
      ' build SQL statement
      Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], " & _
                             "[fldTransactionStateActive] FROM [TransactionState]"

      ' add parameters if given
      Dim sbParamConcats As New List(Of String)
      For Each spCurrent As SqlParameter In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                         "Parameter: " & spCurrent.ParameterName)
        End If
        sbParamConcats.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & _
                           "] = " & spCurrent.ParameterName)
      Next
      If sbParamConcats.Count > 0 Then
        strSql &= " WHERE " & Join(sbParamConcats.ToArray, " AND ")
      End If

      ' The sort order is checked while the SQL text is built, before the connection opens, so an
      ' invalid sort never reaches the database.
      strSql += " ORDER BY " + CheckOrderBy(strOrderBy)
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Create the DataAdapter & DataSet
            GetDataSetSort = New clsDsTransactionState()

            ' Fill the DataSet.
            sdaAdapter.Fill(GetDataSetSort, "TransactionState")
          End Using
        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbTransactionState.GetDataSet: " & _
              "Error retrieving data from table ""TransactionState"": " & _
              ex.Message, ex)
    End Try

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This member overload fills a DataSet object with a set of all records from
  ''' table "TransactionState" which meet the given criteria. The given "Where" 
  ''' parameters are concatenated with the "AND" operator when constructing the 
  ''' "Where" clause.  If a given parameter has string type, then the Like
  ''' statement is used during comparison.
  ''' </summary>
  ''' <param name="aspParams">One or more SQL "Where" parameters and values.  Each
  ''' parameter name must match its corresponding column name in the table, with a
  ''' leading "@" character.  Example:  ... GetDataSet(New SqlParameter("@LastName", "Jones"))</param>
  '''  
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsTransactionState
    Try
      ' build SQL statement
      Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], " & _
                             "[fldTransactionStateActive] FROM [TransactionState]"

      ' add parameters if given
      Dim sbParamConcats As New List(Of String)
      ' String values give LIKE tests and all other values give "=" tests, joined with AND.
      For Each spCurrent As SqlParameter In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                         "Parameter: " & spCurrent.ParameterName)
        End If
        ' Only values that are .NET strings are compared with LIKE, so "%" and "_" inside them act
        ' as wildcards. Every other value type, such as numbers and booleans, is compared with
        ' "=".
        If TypeOf spCurrent.Value Is String Then
          sbParamConcats.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & _
                             "] LIKE " & spCurrent.ParameterName)
        Else
          sbParamConcats.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & _
                             "] = " & spCurrent.ParameterName)
        End If
      Next
      If sbParamConcats.Count > 0 Then
        strSql &= " WHERE " & Join(sbParamConcats.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Create the DataAdapter & DataSet
            GetDataSetLike = New clsDsTransactionState()

            ' Fill the DataSet.
            sdaAdapter.Fill(GetDataSetLike, "TransactionState")
          End Using
        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbTransactionState.GetDataSet: " & _
              "Error retrieving data from table ""TransactionState"": " & _
              ex.Message, ex)
    End Try

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This member overload fills a DataSet object ordered by the given sort
  ''' order with a set of all records from table "TransactionState" which meet the given 
  ''' criteria. The given "Where" parameters are concatenated with the "AND" operator 
  ''' when constructing the "Where" clause.  If a given parameter has string type, 
  ''' then the Like statement is used during comparison.
  ''' </summary>
  ''' <param name="strOrderBy">Sort order in SQL syntax, not including "ORDER BY"</param>
  ''' <param name="aspParams">One or more SQL "Where" parameters and values.  Each
  ''' parameter name must match its corresponding column name in the table, with a
  ''' leading "@" character.  Example:  ... GetDataSet(New SqlParameter("@LastName", "Jones"))</param>
  ''' 
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsDsTransactionState
    Try
      ' build SQL statement
      Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], " & _
                             "[fldTransactionStateActive] FROM [TransactionState]"

      ' add parameters if given
      Dim sbParamConcats As New List(Of String)
      For Each spCurrent As SqlParameter In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                         "Parameter: " & spCurrent.ParameterName)
        End If
        ' The same filter rules apply as in GetDataSetLike, and the checked sort order is appended
        ' last.
        If TypeOf spCurrent.Value Is String Then
          sbParamConcats.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & _
                             "] LIKE " & spCurrent.ParameterName)
        Else
          sbParamConcats.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & _
                             "] = " & spCurrent.ParameterName)
        End If
      Next
      If sbParamConcats.Count > 0 Then
        strSql &= " WHERE " & Join(sbParamConcats.ToArray, " AND ")
      End If

      ' The sort is checked before any connection is opened.
      strSql += " ORDER BY " + CheckOrderBy(strOrderBy)
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          ' Each parameter object can belong to only one command, so callers pass new ones on
          ' every call.
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Create the DataAdapter & DataSet
            GetDataSetLikeSort = New clsDsTransactionState()

            ' Fill the DataSet.
            sdaAdapter.Fill(GetDataSetLikeSort, "TransactionState")
          End Using
        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbTransactionState.GetDataSet: " & _
              "Error retrieving data from table ""TransactionState"": " & _
              ex.Message, ex)
    End Try

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This member overload fills a DataSet object with a set of records from table
  ''' "TransactionState". Each column in the primary key is compared to its 
  ''' corresponding argument value for equality.
  ''' </summary>
  ''' <param name="lngfldTransactionStateID"></param>
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetDataSet(ByVal lngfldTransactionStateID As Long) As clsDsTransactionState
    ' Only rows whose ID equals the argument are returned, in no defined order.
    Try

      ' build SQL statement
      Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], " & _
                             "[fldTransactionStateActive] FROM [TransactionState] " & _
                             "WHERE [fldTransactionStateID] = @fldTransactionStateID"

      ' The connection is opened per call and returned when the Using block ends, on success or
      ' error.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          scCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)


          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Create the DataAdapter & DataSet
            GetDataSet = New clsDsTransactionState()

            ' Fill the DataSet.
            sdaAdapter.Fill(GetDataSet, "TransactionState")
          End Using
        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbTransactionState.GetDataSet: " & _
              "Error retrieving data from table ""TransactionState"": " & _
              ex.Message, ex)
    End Try

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This member overload fills a DataSet object ordered by the given sort
  ''' order with a set of records from table "TransactionState". Each column in the 
  ''' primary key is compared to its corresponding argument value for equality.
  ''' </summary>
  ''' <param name="strOrderBy">Sort order in SQL syntax, not including "ORDER BY"</param>
  ''' <param name="lngfldTransactionStateID"></param>
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal lngfldTransactionStateID As Long) As clsDsTransactionState
    ' The result is limited to one ID and ordered by the checked sort text.
    Try

      ' build SQL statement
      Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], " & _
                             "[fldTransactionStateActive] FROM [TransactionState] " & _
                             "WHERE [fldTransactionStateID] = @fldTransactionStateID" & _
                             " ORDER BY " + CheckOrderBy(strOrderBy)

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          scCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)


          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Create the DataAdapter & DataSet
            GetDataSetSort = New clsDsTransactionState()

            ' Fill the DataSet.
            sdaAdapter.Fill(GetDataSetSort, "TransactionState")
          End Using
        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbTransactionState.GetDataSet: " & _
              "Error retrieving data from table ""TransactionState"": " & _
              ex.Message, ex)
    End Try

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This member overload fills a DataSet object with one record from table "TransactionState". Each
  ''' column in the primary key is compared to its corresponding argument value for 
  ''' equality.  In the event that more than one record is found, only the first
  ''' record is returned.
  ''' </summary>
  ''' <param name="lngfldTransactionStateID"></param>
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetRecord(ByVal lngfldTransactionStateID As Long) As clsDsTransactionState
    ' The ID filter is the only condition, so the set holds every row that has this ID.
    Try

      ' build SQL statement
      Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], " & _
                             "[fldTransactionStateActive] FROM [TransactionState] " & _
                             "WHERE [fldTransactionStateID] = @fldTransactionStateID"

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          scCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)


          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Create the DataAdapter & DataSet
            GetRecord = New clsDsTransactionState()

            ' Fill the DataSet.
            sdaAdapter.Fill(GetRecord, "TransactionState")
          End Using
        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbTransactionState.GetRecord: " & _
              "Error retrieving data from table ""TransactionState"": " & _
              ex.Message, ex)
    End Try

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This member overload fills a DataSet object with one record from table "TransactionState". The given 
  ''' "Where" parameters are concatenated with the "AND" operator when constructing 
  ''' the "Where" clause.  In the event that more than one record is found, only 
  ''' the first record is returned.
  ''' </summary>
  ''' <param name="aspParams">One or more SQL "Where" parameters and values.  Each
  ''' parameter name must match its corresponding column name in the table, with a
  ''' leading "@" character.  Example:  ... GetDataSet(New SqlParameter("@LastName", "Jones"))</param>
  '''  
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsTransactionState
    ' Equality tests are joined with AND, and every matching row is loaded into the set.
    Try
      ' build SQL statement
      Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], " & _
                             "[fldTransactionStateActive] FROM [TransactionState]"

      ' add parameters if given
      Dim sbParamConcats As New List(Of String)
      For Each spCurrent As SqlParameter In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                         "Parameter: " & spCurrent.ParameterName)
        End If
        sbParamConcats.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & _
                           "] = " & spCurrent.ParameterName)
      Next
      If sbParamConcats.Count > 0 Then
        strSql &= " WHERE " & Join(sbParamConcats.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Create the DataAdapter & DataSet
            GetRecord = New clsDsTransactionState()

            ' Fill the DataSet.
            sdaAdapter.Fill(GetRecord, "TransactionState")
          End Using
        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbTransactionState.GetRecord: " & _
              "Error retrieving data from table ""TransactionState"": " & _
              ex.Message, ex)
    End Try

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This member overload fills a DataSet object with one record from table "TransactionState". The given 
  ''' "Where" parameters are concatenated with the "AND" operator when constructing 
  ''' the "Where" clause.  If a given parameter has string type, then the Like
  ''' statement is used during comparison.
  ''' In the event that more than one record is found, only the first
  ''' record is returned.
  ''' </summary>
  ''' <param name="aspParams">One or more SQL "Where" parameters and values.  Each
  ''' parameter name must match its corresponding column name in the table, with a
  ''' leading "@" character.  Example:  ... GetDataSet(New SqlParameter("@LastName", "Jones"))</param>
  '''  
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsTransactionState
    ' String values give LIKE tests and all other values give "=" tests. Every matching row is
    ' loaded into the set.
    Try
      ' build SQL statement
      Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], " & _
                             "[fldTransactionStateActive] FROM [TransactionState]"

      ' add parameters if given
      Dim sbParamConcats As New List(Of String)
      For Each spCurrent As SqlParameter In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                         "Parameter: " & spCurrent.ParameterName)
        End If
        If TypeOf spCurrent.Value Is String Then
          sbParamConcats.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & _
                             "] LIKE " & spCurrent.ParameterName)
        Else
          sbParamConcats.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & _
                             "] = " & spCurrent.ParameterName)
        End If
      Next
      If sbParamConcats.Count > 0 Then
        strSql &= " WHERE " & Join(sbParamConcats.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlDataAdapter(scCommand)
            ' Create the DataAdapter & DataSet
            GetRecordLike = New clsDsTransactionState()

            ' Fill the DataSet.
            sdaAdapter.Fill(GetRecordLike, "TransactionState")
          End Using
        End Using

        scConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbTransactionState.GetRecord: " & _
              "Error retrieving data from table ""TransactionState"": " & _
              ex.Message, ex)
    End Try

  End Function

#End Region

#Region "Methods - Populate"

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This member overload creates a clsDrTransactionState object from the given
  ''' connection object.
  ''' </summary>
  ''' <param name="scConnection">A SQL connection.</param>
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrTransactionState
    ' Default the return value
    GetDataRow = Nothing

    Try
      ' There is no WHERE and no ORDER BY, so the row returned is whichever one the server sends
      ' first. The query does not decide which one that is.
      Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], " & _
                             "[fldTransactionStateActive] FROM [TransactionState]"

      ' The caller owns this connection, and nothing here closes or disposes it. Fill opens a
      ' closed connection for the length of the call and closes it again, but leaves an open one
      ' open.
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dtTransactionState As New clsDtTransactionState()

            sdaAdapter.Fill(dtTransactionState)

            ' An empty result leaves the return value Nothing, so callers test for Nothing instead
            ' of expecting an exception.
            If dtTransactionState.Rows.Count > 0 Then
              ' The cast requires the typed table to produce clsDrTransactionState rows.
              GetDataRow = CType(dtTransactionState.Rows(0), clsDrTransactionState)
            End If
          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbTransactionState.GetDataRow: " & _
              "Error retrieving data from table ""TransactionState"": " & _
              ex.Message, ex)
    End Try

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This member overload creates a clsDrTransactionState object from the given data.
  ''' The given "Where" parameters are concatenated with the "AND" operator when 
  ''' constructing the "Where" clause.  In the event that more than one record is 
  ''' found, only the first record is returned.
  ''' </summary>
  ''' <param name="scConnection">A SQL connection.</param>
  ''' <param name="aspParams">One or more SQL "Where" parameters and values.  Each
  ''' parameter name must match its corresponding column name in the table, with a
  ''' leading "@" character.  Example:  ... GetDataSet(New SqlParameter("@LastName", "Jones"))</param>
  '''  
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                    ByVal ParamArray aspParams() As SqlParameter) As clsDrTransactionState
    ' Default the return value
    GetDataRow = Nothing

    Try
      ' build SQL statement
      Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], " & _
                             "[fldTransactionStateActive] FROM [TransactionState]"

      ' add parameters if given
      Dim sbParamConcats As New List(Of String)
      For Each spCurrent As SqlParameter In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                         "Parameter: " & spCurrent.ParameterName)
        End If
        sbParamConcats.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & _
                           "] = " & spCurrent.ParameterName)
      Next
      If sbParamConcats.Count > 0 Then
        strSql &= " WHERE " & Join(sbParamConcats.ToArray, " AND ")
      End If

      ' As in the overload above, the connection belongs to the caller and stays in the state it
      ' was given in.
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        ' Each parameter object can be added to only one command, so callers pass new ones on
        ' every call.
        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dtTransactionState As New clsDtTransactionState()

            sdaAdapter.Fill(dtTransactionState)

            If dtTransactionState.Rows.Count > 0 Then
              GetDataRow = CType(dtTransactionState.Rows(0), clsDrTransactionState)
            End If

          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbTransactionState.GetDataRow: " & _
              "Error retrieving data from table ""TransactionState"": " & _
              ex.Message, ex)
    End Try

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This member overload creates a clsDrTransactionState object from the given data.
  ''' The given "Where" parameters are concatenated with the "AND" operator when 
  ''' constructing the "Where" clause.  If a given parameter has string type, 
  ''' then the Like statement is used during comparison.  In the event that more 
  ''' than one record is found, only the first record is returned.
  ''' </summary>
  ''' <param name="scConnection">A SQL connection.</param>
  ''' <param name="aspParams">One or more SQL "Where" parameters and values.  Each
  ''' parameter name must match its corresponding column name in the table, with a
  ''' leading "@" character.  Example:  ... GetDataSet(New SqlParameter("@LastName", "Jones"))</param>
  '''  
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDrTransactionState
    ' Default the return value
    GetDataRowLike = Nothing

    Try
      ' build SQL statement
      Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], " & _
                             "[fldTransactionStateActive] FROM [TransactionState]"

      ' add parameters if given
      Dim sbParamConcats As New List(Of String)
      For Each spCurrent As SqlParameter In aspParams
        If spCurrent.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. " & _
                                         "Parameter: " & spCurrent.ParameterName)
        End If
        ' String values give a LIKE test with wildcards, and all other values give an "=" test.
        If TypeOf spCurrent.Value Is String Then
          sbParamConcats.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & _
                             "] LIKE " & spCurrent.ParameterName)
        Else
          sbParamConcats.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & _
                             "] = " & spCurrent.ParameterName)
        End If
      Next
      If sbParamConcats.Count > 0 Then
        strSql &= " WHERE " & Join(sbParamConcats.ToArray, " AND ")
      End If

      ' The connection belongs to the caller. Fill opens and then closes it only if it arrives
      ' closed.
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dtTransactionState As New clsDtTransactionState()

            sdaAdapter.Fill(dtTransactionState)

            ' Several rows can match the filter, and only the first one returned is kept. Without
            ' ORDER BY the query does not fix which one that is.
            If dtTransactionState.Rows.Count > 0 Then
              GetDataRowLike = CType(dtTransactionState.Rows(0), clsDrTransactionState)
            End If

          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbTransactionState.GetDataRow: " & _
              "Error retrieving data from table ""TransactionState"": " & _
              ex.Message, ex)
    End Try

  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This member overload creates a clsDrTransactionState object from the given data.
  ''' </summary>
  ''' <param name="scConnection">A SQL connection.</param>
  ''' <param name="lngfldTransactionStateID"></param>
  ''' -----------------------------------------------------------------------------
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldTransactionStateID As Long) As clsDrTransactionState
    ' Default the return value
    GetDataRow = Nothing

    Try
      ' build SQL statement
      Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], " & _
                             "[fldTransactionStateActive] FROM [TransactionState] " & _
                             "WHERE [fldTransactionStateID] = @fldTransactionStateID"

      ' The caller's connection is used as given and is not closed here.
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)


        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dtTransactionState As New clsDtTransactionState()

            sdaAdapter.Fill(dtTransactionState)

            ' No row with this ID leaves the return value Nothing.
            If dtTransactionState.Rows.Count > 0 Then
              GetDataRow = CType(dtTransactionState.Rows(0), clsDrTransactionState)
            End If

          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbTransactionState.GetDataRow: " & _
              "Error retrieving data from table ""TransactionState"": " & _
              ex.Message, ex)
    End Try

  End Function

#End Region

End Class
