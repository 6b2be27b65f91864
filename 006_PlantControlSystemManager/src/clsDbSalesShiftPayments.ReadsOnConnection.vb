' Reads rows of the SalesShiftPayments table into typed tables, single rows or data sets, always
' selecting the same six columns. Each method starts from one fixed SELECT and may append a WHERE
' clause, built from caller-supplied SqlParameter objects or from the two Int64 ids, and then an
' ORDER BY checked against SortListPattern. GetRecordLike opens and closes its own connection from
' modGlobals.Connection.PcsConnectionString, while every other method runs on the connection the
' caller passes in. In each method, an exception other than ThreadAbortException is rethrown as
' ApplicationException with the original kept as InnerException.
Partial Friend Class clsDbSalesShiftPayments


  Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSalesShiftPayments

    Try

      Dim asParamList As New List(Of String)
      Dim scParam As SqlClient.SqlParameter
      Dim strSQL As String

      strSQL = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

      For Each scParam In aspParams

        ' A name without the leading "@" cannot double as a column name. The exception raised here
        ' is caught by the outer Catch below, so the caller sees an ApplicationException wrapping
        ' this ApplicationException.
        If Not scParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
        End If

        ' String values are compared with LIKE and all other values with "=". For example,
        ' "@fldSalesShiftID" with the value 7 gives "[fldSalesShiftID] = @fldSalesShiftID". A
        ' string value "12%" under "@fldPaymentID" gives "[fldPaymentID] LIKE @fldPaymentID". Any
        ' wildcards must already be in the value, because none are added here.
        If TypeOf scParam.Value Is String Then
          ' Trim with the "@" character strips it from both ends of the name, so "@fldPaymentID"
          ' becomes "fldPaymentID" inside the brackets.
          asParamList.Add("[" & scParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & scParam.ParameterName)
        Else
          asParamList.Add("[" & scParam.ParameterName.Trim(New Char() {"@"}) & "] = " & scParam.ParameterName)
        End If

      Next

      ' With an empty parameter array there is no WHERE clause and the query returns the whole
      ' table.
      If (asParamList.Count > 0) Then
        ' Conditions are joined only with AND. Two parameters give, for example, " WHERE
        ' [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] LIKE @fldPaymentID".
        strSQL += " WHERE " & Join(asParamList.ToArray(), " AND ")
      End If

      ' The Using block disposes the connection even when Open, the query or Fill throws. Errors
      ' from this block are wrapped by the Catch below like any other.
      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()


        Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
          ' The command is given 30 seconds to run before SqlClient raises a timeout, which then
          ' reaches the caller wrapped in ApplicationException.
          scCommand.CommandTimeout = 30

          ' The same SqlParameter objects the caller passed are attached to this command. ADO.NET
          ' lets a parameter belong to only one collection at a time, so each call needs parameter
          ' instances that are not already attached to another command.
          scCommand.Parameters.AddRange(aspParams)

          Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

            ' Assigning to the function name sets the return value. The new data set is created
            ' only after the connection has opened and the command is built.
            GetRecordLike = New clsDsSalesShiftPayments
            ' The cast selects the Fill(DataSet, String) overload, so the rows land in the data
            ' set's table named "SalesShiftPayments" rather than in a default-named table.
            sdaAdapter.Fill(CType(GetRecordLike, DataSet), "SalesShiftPayments")

          End Using
        End Using

        scConnection.Close()

      End Using

    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As System.Exception
      ' The message and the inner exception are both kept, so the underlying SqlException stays
      ' reachable through InnerException.
      Throw New System.ApplicationException("clsDbSalesShiftPayments.GetRecord: Error retrieving data from table ""SalesShiftPayments"": " & Ex.Message, Ex)
    End Try

  End Function


  ''' <summary>
  ''' Returns the first row of the unfiltered table, or Nothing when the table is empty. There is no
  ''' ORDER BY, so which row comes first is up to the server. SqlDataAdapter.Fill opens a closed
  ''' connection and closes it again afterwards, and it leaves an already open connection open.
  ''' </summary>
  Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDrSalesShiftPayments

    ' Setting the return value to Nothing first means a query that finds no rows returns Nothing
    ' instead of throwing.
    GetDataRow = Nothing
    Try

      Dim strSQL As String
      strSQL = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30


        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

          Using dtData As New clsDtSalesShiftPayments
            sdaAdapter.Fill(dtData)

            ' Zero rows leave the result as Nothing. When more than one row matches, only the
            ' first is returned and the rest are discarded.
            If dtData.Rows.Count > 0 Then

              ' The returned row still belongs to the typed table that was filled here. Callers
              ' get one row object, not a detached copy.
              GetDataRow = CType(dtData.Rows(0), clsDrSalesShiftPayments)

            End If
          End Using
        End Using
      End Using

    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As System.Exception
      Throw New System.ApplicationException("clsDbSalesShiftPayments.GetDataRow: Error retrieving data from table ""SalesShiftPayments"": " & Ex.Message, Ex)
    End Try


  End Function

  ''' <summary>
  ''' Filters on the caller's connection, using "=" for every parameter, including strings, and
  ''' returns the first matching row or Nothing.
  ''' </summary>
  Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrSalesShiftPayments

    GetDataRow = Nothing
    Try

      Dim asParamList As New List(Of String)
      Dim scParam As SqlClient.SqlParameter
      Dim strSQL As String

      strSQL = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

      For Each scParam In aspParams

        If Not scParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
        End If

        ' Unlike the Like variants, a string value here is matched exactly, so "12%" matches only
        ' the literal text "12%".
        asParamList.Add("[" & scParam.ParameterName.Trim(New Char() {"@"}) & "] = " & scParam.ParameterName)

      Next

      If (asParamList.Count > 0) Then
        strSQL += " WHERE " & Join(asParamList.ToArray(), " AND ")
      End If


      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        ' The parameters are attached to this command, so the same objects cannot be passed to
        ' another command while this one still holds them.
        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

          Using dtData As New clsDtSalesShiftPayments
            sdaAdapter.Fill(dtData)

            If dtData.Rows.Count > 0 Then

              GetDataRow = CType(dtData.Rows(0), clsDrSalesShiftPayments)

            End If
          End Using
        End Using
      End Using

    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As System.Exception
      Throw New System.ApplicationException("clsDbSalesShiftPayments.GetDataRow: Error retrieving data from table ""SalesShiftPayments"": " & Ex.Message, Ex)
    End Try


  End Function

  ''' <summary>
  ''' Same as the parameter overload of GetDataRow, except string values use LIKE. A value such as
  ''' "A%" returns the first row whose column starts with "A", or Nothing when none does.
  ''' </summary>
  Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrSalesShiftPayments

    GetDataRowLike = Nothing
    Try

      Dim asParamList As New List(Of String)
      Dim scParam As SqlClient.SqlParameter
      Dim strSQL As String

      strSQL = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

      For Each scParam In aspParams

        If Not scParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
        End If

        If TypeOf scParam.Value Is String Then
          asParamList.Add("[" & scParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & scParam.ParameterName)
        Else
          asParamList.Add("[" & scParam.ParameterName.Trim(New Char() {"@"}) & "] = " & scParam.ParameterName)
        End If

      Next

      If (asParamList.Count > 0) Then
        strSQL += " WHERE " & Join(asParamList.ToArray(), " AND ")
      End If


      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

          Using dtData As New clsDtSalesShiftPayments
            sdaAdapter.Fill(dtData)

            If dtData.Rows.Count > 0 Then

              GetDataRowLike = CType(dtData.Rows(0), clsDrSalesShiftPayments)

            End If
          End Using
        End Using
      End Using

    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As System.Exception
      Throw New System.ApplicationException("clsDbSalesShiftPayments.GetDataRow: Error retrieving data from table ""SalesShiftPayments"": " & Ex.Message, Ex)
    End Try


  End Function


  ''' <summary>
  ''' Looks up a row by the pair of ids. For example, ids 3 and 9 give "WHERE [fldSalesShiftID] = 3
  ''' AND [fldPaymentID] = 9" through bound parameters, and the first match or Nothing is returned.
  ''' </summary>
  Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldSalesShiftID As Int64, ByVal lngfldPaymentID As Int64) As clsDrSalesShiftPayments

    GetDataRow = Nothing
    Try

      Dim strSQL As String
      strSQL = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments] WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        ' AddWithValue infers the SQL type from the Int64 argument, and the parameter names must
        ' match the placeholders in the SQL text above.
        scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
        scCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

          Using dtData As New clsDtSalesShiftPayments
            sdaAdapter.Fill(dtData)

            If dtData.Rows.Count > 0 Then

              GetDataRow = CType(dtData.Rows(0), clsDrSalesShiftPayments)

            End If
          End Using
        End Using
      End Using

    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As System.Exception
      Throw New System.ApplicationException("clsDbSalesShiftPayments.GetDataRow: Error retrieving data from table ""SalesShiftPayments"": " & Ex.Message, Ex)
    End Try


  End Function


  ''' <summary>
  ''' Fills and returns a new typed table holding every row of SalesShiftPayments, with no filter
  ''' and no defined order. On an empty table it returns an empty table, not Nothing.
  ''' </summary>
  Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDtSalesShiftPayments

    Try

      Dim strSQL As String
      strSQL = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30


        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

          GetDataTable = New clsDtSalesShiftPayments
          sdaAdapter.Fill(GetDataTable)

        End Using
      End Using

    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As System.Exception
      Throw New System.ApplicationException("clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & Ex.Message, Ex)
    End Try


  End Function

  ''' <summary>
  ''' Returns every row, sorted by the caller's expression, which is checked before any SQL is
  ''' built. An invalid sort never reaches the database.
  ''' </summary>
  Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtSalesShiftPayments

    Try

      ' Only column names, each with an optional ASC or DESC, are accepted. "[fldPaymentID],
      ' fldSalesShiftID DESC" passes, but quotes, semicolons, dashes and parentheses are
      ' rejected. An empty string also fails, and Nothing makes IsMatch throw. Both reach the
      ' caller wrapped in ApplicationException, not as ArgumentException.
      If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
        Throw New System.ArgumentException("Invalid sort expression.")
      End If

      Dim strSQL As String
      ' The sort text is concatenated, not bound, because SQL parameters cannot stand in for
      ' column names or sort directions. Its content is limited only by SortListPattern.
      strSQL = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments] ORDER BY " & strOrderBy

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30


        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

          GetDataTableSort = New clsDtSalesShiftPayments
          sdaAdapter.Fill(GetDataTableSort)

        End Using
      End Using

    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As System.Exception
      Throw New System.ApplicationException("clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & Ex.Message, Ex)
    End Try


  End Function

  ''' <summary>
  ''' Equality-only filter over the caller's parameters, returning all matching rows as a typed
  ''' table. With no parameters it behaves like the unfiltered GetDataTable.
  ''' </summary>
  Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSalesShiftPayments

    Try

      Dim asParamList As New List(Of String)
      Dim scParam As SqlClient.SqlParameter
      Dim strSQL As String

      strSQL = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

      For Each scParam In aspParams

        If Not scParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
        End If

        ' Every condition uses "=", so null values and wildcard strings get no special treatment
        ' here.
        asParamList.Add("[" & scParam.ParameterName.Trim(New Char() {"@"}) & "] = " & scParam.ParameterName)

      Next

      If (asParamList.Count > 0) Then
        strSQL += " WHERE " & Join(asParamList.ToArray(), " AND ")
      End If


      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

          GetDataTable = New clsDtSalesShiftPayments
          sdaAdapter.Fill(GetDataTable)

        End Using
      End Using

    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As System.Exception
      Throw New System.ApplicationException("clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & Ex.Message, Ex)
    End Try


  End Function


  ''' <summary>
  ''' Combines the equality filter with a validated ORDER BY. The WHERE clause is built first, so a
  ''' parameter name without its leading "@" is reported before a bad sort expression.
  ''' </summary>
  Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSalesShiftPayments

    Try

      Dim asParamList As New List(Of String)
      Dim scParam As SqlClient.SqlParameter
      Dim strSQL As String

      strSQL = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

      For Each scParam In aspParams

        If Not scParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
        End If

        asParamList.Add("[" & scParam.ParameterName.Trim(New Char() {"@"}) & "] = " & scParam.ParameterName)

      Next

      If (asParamList.Count > 0) Then
        strSQL += " WHERE " & Join(asParamList.ToArray(), " AND ")
      End If

      ' This runs after the filter is built but still before the command exists, so an invalid
      ' sort throws without touching the connection. Like the earlier check, it reaches the caller
      ' wrapped in ApplicationException.
      If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
        Throw New System.ArgumentException("Invalid sort expression.")
      End If

      ' ORDER BY has to follow WHERE in SELECT syntax, which is why the sort is appended only
      ' after the filter.
      strSQL += " ORDER BY " & strOrderBy
      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

          GetDataTableSort = New clsDtSalesShiftPayments
          sdaAdapter.Fill(GetDataTableSort)

        End Using
      End Using

    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As System.Exception
      Throw New System.ApplicationException("clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & Ex.Message, Ex)
    End Try


  End Function

  ''' <summary>
  ''' Returns every matching row, using LIKE for string values and "=" for everything else. Callers
  ''' choose between wildcard and exact matching by the type of value they put in each parameter.
  ''' </summary>
  Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSalesShiftPayments

    Try

      Dim asParamList As New List(Of String)
      Dim scParam As SqlClient.SqlParameter
      Dim strSQL As String

      strSQL = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

      For Each scParam In aspParams

        If Not scParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
        End If

        If TypeOf scParam.Value Is String Then
          asParamList.Add("[" & scParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & scParam.ParameterName)
        Else
          asParamList.Add("[" & scParam.ParameterName.Trim(New Char() {"@"}) & "] = " & scParam.ParameterName)
        End If

      Next

      If (asParamList.Count > 0) Then
        strSQL += " WHERE " & Join(asParamList.ToArray(), " AND ")
      End If


      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

          GetDataTableLike = New clsDtSalesShiftPayments
          sdaAdapter.Fill(GetDataTableLike)

        End Using
      End Using

    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As System.Exception
      Throw New System.ApplicationException("clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & Ex.Message, Ex)
    End Try


  End Function


  Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSalesShiftPayments

    Try

      Dim asParamList As New List(Of String)
      Dim scParam As SqlClient.SqlParameter
      Dim strSQL As String

      strSQL = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

      For Each scParam In aspParams

        If Not scParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
        End If

        If TypeOf scParam.Value Is String Then
          asParamList.Add("[" & scParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & scParam.ParameterName)
        Else
          asParamList.Add("[" & scParam.ParameterName.Trim(New Char() {"@"}) & "] = " & scParam.ParameterName)
        End If

      Next

      If (asParamList.Count > 0) Then
        strSQL += " WHERE " & Join(asParamList.ToArray(), " AND ")
      End If

      ' The parameter-name checks above have already passed by the time the sort is validated, so
      ' the order of the two error messages is fixed.
      If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
        Throw New System.ArgumentException("Invalid sort expression.")
      End If

      strSQL += " ORDER BY " & strOrderBy
      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
          GetDataTableLikeSort = New clsDtSalesShiftPayments
          sdaAdapter.Fill(GetDataTableLikeSort)

        End Using
      End Using

    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As System.Exception
      Throw New System.ApplicationException("clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & Ex.Message, Ex)
    End Try


  End Function


  ''' <summary>
  ''' Returns all rows that match both ids as a typed table. The table is empty rather than Nothing
  ''' when there is no match, unlike the GetDataRow overload with the same arguments.
  ''' </summary>
  Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldSalesShiftID As Int64, ByVal lngfldPaymentID As Int64) As clsDtSalesShiftPayments

    Try

      Dim strSQL As String
      strSQL = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments] WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
        scCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

          GetDataTable = New clsDtSalesShiftPayments
          sdaAdapter.Fill(GetDataTable)

        End Using
      End Using

    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As System.Exception
      Throw New System.ApplicationException("clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & Ex.Message, Ex)
    End Try


  End Function


  ''' <summary>
  ''' Key lookup with a caller-supplied sort. The sort is validated before the SQL text is
  ''' assembled, and it follows the fixed WHERE clause.
  ''' </summary>
  Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldSalesShiftID As Int64, ByVal lngfldPaymentID As Int64) As clsDtSalesShiftPayments

    Try

      If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
        Throw New System.ArgumentException("Invalid sort expression.")
      End If

      Dim strSQL As String
      ' Only the sort text is concatenated. The two ids stay as bound placeholders filled in just
      ' below.
      strSQL = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments] WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID ORDER BY " & strOrderBy

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
        scCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

          GetDataTableSort = New clsDtSalesShiftPayments
          sdaAdapter.Fill(GetDataTableSort)

        End Using
      End Using

    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As System.Exception
      Throw New System.ApplicationException("clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & Ex.Message, Ex)
    End Try


  End Function


  ''' <summary>
  ''' Reads the whole table into a new typed data set on the caller's connection. It is the
  ''' unfiltered counterpart of GetRecordLike, minus opening its own connection.
  ''' </summary>
  Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsSalesShiftPayments

    Try

      Dim strSQL As String
      strSQL = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30


        Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

          GetDataSet = New clsDsSalesShiftPayments
          ' The DataSet cast picks the overload that takes a table name, so rows go into the
          ' "SalesShiftPayments" table of the typed data set.
          sdaAdapter.Fill(CType(GetDataSet, DataSet), "SalesShiftPayments")

        End Using
      End Using

    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As System.Exception
      Throw New System.ApplicationException("clsDbSalesShiftPayments.GetDataSet: Error retrieving data from table ""SalesShiftPayments"": " & Ex.Message, Ex)
    End Try


  End Function


End Class
