' Reads rows of the PosAdvert table into typed tables (clsDtPosAdvert) or typed datasets
' (clsDsPosAdvert) over a connection the caller supplies. Every method builds one SELECT of the
' same six columns. It may add a WHERE clause from caller-given SqlParameter objects or from an
' AdvertGuid, and may append an ORDER BY built from CheckOrderBy. It then runs the query through a
' SqlDataAdapter with a 30-second timeout. The plain filters match with =, the Like variants
' switch string values to LIKE, and the Sort variants take the ordering text as their first
' argument. Failures surface as ApplicationException wrapping the original error, except thread
' aborts, which pass through untouched.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosAdvert

#Region " SELECT (GetDataTable) "

  ''' <summary>
  ''' Returns every PosAdvert row in the order given by strOrderBy. A call with just a sort string
  ''' and a connection binds here rather than to the ParamArray overload, because Visual Basic
  ''' prefers the non-expanded form.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtPosAdvert

    Try

      ' The caller's sort text is not used directly; whatever CheckOrderBy returns is appended
      ' after ORDER BY.
      Dim strSqlString As String = _
              "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " " & _
              "FROM [PosAdvert]" & " " & _
              "ORDER BY " & CheckOrderBy(strOrderBy)

      ' The connection is borrowed, not owned: only the command and adapter are disposed here, so
      ' the caller's SqlConnection stays usable after the call returns.
      Using cmdCommand As New SqlCommand(strSqlString, scConnection)

        ' Thirty seconds, matching every other query in this class; a slow table scan past that
        ' raises a SqlException, which the catch below wraps.
        cmdCommand.CommandTimeout = 30

        ' Fill opens the connection if it is closed and closes it again afterwards, so callers may
        ' pass a closed connection; an already open one is left open.
        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          Dim dtTable As New clsDtPosAdvert

          ' Rows are mapped into the typed table by column name, so the six selected column names
          ' must match the columns defined on clsDtPosAdvert.
          sdaAdapter.Fill(dtTable)
          ' Returning inside the Using blocks still disposes the adapter and command before
          ' control reaches the caller.
          Return dtTable

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      ' Rethrown as is so a thread abort is not disguised as a data error by the general handler
      ' below.
      Throw

    Catch ex As Exception
      ' The original exception is kept as InnerException; the message prefix names GetDataTable
      ' even for this sorted variant, so read the inner exception to find the real cause.
      Throw New ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Filters PosAdvert by equality on any number of columns, one per SqlParameter, combined with
  ''' AND. With no parameters at all the WHERE clause is omitted and every row comes back.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosAdvert

    Try

      ' Collects one "[Column] = @Column" condition per parameter before they are joined.
      Dim lstParams As New List(Of String)
      Dim strSqlString As String = _
              "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " " & _
              "FROM [PosAdvert]"

      ' Parameter names are checked one at a time, so the first bad name stops the whole query
      ' before anything reaches the server.
      For Each spParam As SqlParameter In aspParams
        If (spParam.ParameterName.StartsWith("@") = False) Then
          ' This throw sits inside the Try, so the general Catch wraps it again: the caller sees
          ' an ApplicationException whose InnerException carries this message.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The column name is the parameter name with '@' trimmed from both ends. For example,
        ' @AdvertEnabled becomes "[AdvertEnabled] = @AdvertEnabled", so parameter names must equal
        ' PosAdvert column names.
        lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      ' For example, @AdvertEnabled and @AdvertLength yield "WHERE [AdvertEnabled] =
      ' @AdvertEnabled AND [AdvertLength] = @AdvertLength".
      If lstParams.Count > 0 Then strSqlString &= " WHERE " & Join(lstParams.ToArray, " AND ")

      Using cmdCommand As New SqlCommand(strSqlString, scConnection)

        cmdCommand.CommandTimeout = 30
        ' The same SqlParameter objects that named the conditions supply their values, so every
        ' placeholder in the WHERE text has a bound value.
        cmdCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          Dim dtTable As New clsDtPosAdvert

          sdaAdapter.Fill(dtTable)
          Return dtTable

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Same equality filtering as the ParamArray GetDataTable, with the result ordered by strOrderBy.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosAdvert

    Try

      Dim lstParams As New List(Of String)
      Dim strSqlString As String = _
              "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " " & _
              "FROM [PosAdvert]"

      For Each spParam As SqlParameter In aspParams
        If (spParam.ParameterName.StartsWith("@") = False) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      ' WHERE must be fully built before ORDER BY is appended, because SQL requires the filter
      ' clause to come first.
      If lstParams.Count > 0 Then strSqlString &= " WHERE " & Join(lstParams.ToArray, " AND ")
      ' Appended whether or not any filter was added, so the sort applies to all rows when no
      ' parameters are passed.
      strSqlString &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using cmdCommand As New SqlCommand(strSqlString, scConnection)

        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          Dim dtTable As New clsDtPosAdvert

          sdaAdapter.Fill(dtTable)
          Return dtTable

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Like GetDataTable with parameters, except that string-valued parameters are compared with
  ''' LIKE, letting callers pass patterns such as "promo%".
  ''' </summary>
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosAdvert

    Try

      Dim lstParams As New List(Of String)
      Dim strSqlString As String = _
              "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " " & _
              "FROM [PosAdvert]"

      For Each spParam As SqlParameter In aspParams
        If (spParam.ParameterName.StartsWith("@") = False) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The choice depends on the runtime type of Value: a String takes LIKE, while Nothing,
        ' DBNull, numbers, Booleans and Guids fall to =.
        If TypeOf spParam.Value Is String Then
          ' For @AdvertFileName with value "ad_%", this produces "[AdvertFileName] LIKE
          ' @AdvertFileName", and % and _ in the value act as wildcards.
          lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          ' Non-string values keep exact matching, so a mixed call such as file-name pattern plus
          ' @AdvertEnabled = True combines one LIKE and one = with AND.
          lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstParams.Count > 0 Then strSqlString &= " WHERE " & Join(lstParams.ToArray, " AND ")

      Using cmdCommand As New SqlCommand(strSqlString, scConnection)

        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          Dim dtTable As New clsDtPosAdvert

          sdaAdapter.Fill(dtTable)
          Return dtTable

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Combines the LIKE-for-strings filtering of GetDataTableLike with an ORDER BY from
  ''' CheckOrderBy, with the sort string taken first.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosAdvert

    Try

      Dim lstParams As New List(Of String)
      Dim strSqlString As String = _
              "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " " & _
              "FROM [PosAdvert]"

      For Each spParam As SqlParameter In aspParams
        If (spParam.ParameterName.StartsWith("@") = False) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' String values get LIKE and everything else gets =, decided per parameter.
        If TypeOf spParam.Value Is String Then
          lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstParams.Count > 0 Then strSqlString &= " WHERE " & Join(lstParams.ToArray, " AND ")
      ' Placed after the WHERE clause; when aspParams is empty the query becomes a plain sorted
      ' select of the whole table.
      strSqlString &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using cmdCommand As New SqlCommand(strSqlString, scConnection)

        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          Dim dtTable As New clsDtPosAdvert

          sdaAdapter.Fill(dtTable)
          Return dtTable

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Looks up rows by AdvertGuid. A Guid argument binds here rather than to the ParamArray
  ''' overload; the table comes back empty when no row matches.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal guidAdvertGuid As System.Guid) As clsDtPosAdvert

    Try

      ' The placeholder name is fixed here and must stay identical to the name passed to
      ' AddWithValue below.
      Dim strSqlString As String = _
              "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " " & _
              "FROM [PosAdvert]" & " " & _
              "WHERE [AdvertGuid] = @AdvertGuid"

      Using cmdCommand As New SqlCommand(strSqlString, scConnection)

        cmdCommand.CommandTimeout = 30
        ' AddWithValue infers the SQL type from the Guid argument, giving a uniqueidentifier
        ' parameter without an explicit SqlDbType.
        cmdCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)

        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          Dim dtTable As New clsDtPosAdvert

          sdaAdapter.Fill(dtTable)
          Return dtTable

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Guid lookup with ordering applied; the ordering only matters if more than one row shares the
  ''' AdvertGuid.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidAdvertGuid As System.Guid) As clsDtPosAdvert

    Try

      ' The WHERE and ORDER BY text are fixed in one expression here, unlike the parameter-driven
      ' variants that append them step by step.
      Dim strSqlString As String = _
              "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " " & _
              "FROM [PosAdvert]" & " " & _
              "WHERE [AdvertGuid] = @AdvertGuid" & " " & _
              "ORDER BY " & CheckOrderBy(strOrderBy)

      Using cmdCommand As New SqlCommand(strSqlString, scConnection)

        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)

        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          Dim dtTable As New clsDtPosAdvert

          sdaAdapter.Fill(dtTable)
          Return dtTable

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

    End Try

  End Function

#End Region

#Region " SELECT (GetDataSet) "

  ''' <summary>
  ''' Returns every PosAdvert row inside a typed dataset rather than a bare table, for callers that
  ''' need the dataset wrapper.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsPosAdvert

    Try

      Dim strSqlString As String = _
              "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " " & _
              "FROM [PosAdvert]"

      Using cmdCommand As New SqlCommand(strSqlString, scConnection)

        cmdCommand.CommandTimeout = 30

        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          Dim dsTable As New clsDsPosAdvert

          ' The source table name "PosAdvert" makes Fill load into the dataset's DataTable of that
          ' name, creating one if the dataset has none.
          sdaAdapter.Fill(dsTable, "PosAdvert")
          Return dsTable

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      ' The GetDataSet prefix distinguishes dataset failures from the table methods above; the
      ' real cause is in InnerException.
      Throw New ApplicationException("clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Whole-table dataset read sorted by strOrderBy; the two-argument form binds here instead of the
  ''' ParamArray overload.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsPosAdvert

    Try

      Dim strSqlString As String = _
              "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " " & _
              "FROM [PosAdvert]" & " " & _
              "ORDER BY " & CheckOrderBy(strOrderBy)

      Using cmdCommand As New SqlCommand(strSqlString, scConnection)

        cmdCommand.CommandTimeout = 30

        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          Dim dsTable As New clsDsPosAdvert

          ' Rows arrive in the server's ORDER BY sequence, and the DataTable keeps that insertion
          ' order.
          sdaAdapter.Fill(dsTable, "PosAdvert")
          Return dsTable

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Dataset version of the ParamArray equality filter: each parameter name, minus '@', names a
  ''' column, and all conditions must hold.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosAdvert

    Try

      Dim lstParams As New List(Of String)
      Dim strSqlString As String = _
              "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " " & _
              "FROM [PosAdvert]"

      For Each spParam As SqlParameter In aspParams
        If (spParam.ParameterName.StartsWith("@") = False) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Exact matching only; use GetDataSetLike for pattern matching on strings.
        lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      ' An empty parameter list leaves the query unfiltered, returning the whole table.
      If lstParams.Count > 0 Then strSqlString &= " WHERE " & Join(lstParams.ToArray, " AND ")

      Using cmdCommand As New SqlCommand(strSqlString, scConnection)

        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          Dim dsTable As New clsDsPosAdvert

          sdaAdapter.Fill(dsTable, "PosAdvert")
          Return dsTable

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Equality-filtered dataset read with ordering, with the sort string first and then the
  ''' connection and any number of filters.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosAdvert

    Try

      Dim lstParams As New List(Of String)
      Dim strSqlString As String = _
              "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " " & _
              "FROM [PosAdvert]"

      For Each spParam As SqlParameter In aspParams
        If (spParam.ParameterName.StartsWith("@") = False) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If lstParams.Count > 0 Then strSqlString &= " WHERE " & Join(lstParams.ToArray, " AND ")
      ' Added after any WHERE so the statement stays valid whether or not filters were supplied.
      strSqlString &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using cmdCommand As New SqlCommand(strSqlString, scConnection)

        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          Dim dsTable As New clsDsPosAdvert

          sdaAdapter.Fill(dsTable, "PosAdvert")
          Return dsTable

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Dataset counterpart of GetDataTableLike: strings match by LIKE pattern and other values match
  ''' exactly.
  ''' </summary>
  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosAdvert

    Try

      Dim lstParams As New List(Of String)
      Dim strSqlString As String = _
              "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " " & _
              "FROM [PosAdvert]"

      For Each spParam As SqlParameter In aspParams
        If (spParam.ParameterName.StartsWith("@") = False) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' A string parameter with no wildcard still uses LIKE, which then behaves like an exact
        ' comparison.
        If TypeOf spParam.Value Is String Then
          lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstParams.Count > 0 Then strSqlString &= " WHERE " & Join(lstParams.ToArray, " AND ")

      Using cmdCommand As New SqlCommand(strSqlString, scConnection)

        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          Dim dsTable As New clsDsPosAdvert

          sdaAdapter.Fill(dsTable, "PosAdvert")
          Return dsTable

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Pattern-filtered and sorted dataset read; it builds WHERE and then ORDER BY in the same order
  ''' as GetDataTableLikeSort.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosAdvert

    Try

      Dim lstParams As New List(Of String)
      Dim strSqlString As String = _
              "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " " & _
              "FROM [PosAdvert]"

      For Each spParam As SqlParameter In aspParams
        If (spParam.ParameterName.StartsWith("@") = False) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstParams.Count > 0 Then strSqlString &= " WHERE " & Join(lstParams.ToArray, " AND ")
      ' The sort text goes through CheckOrderBy before it is appended, as in every Sort variant.
      strSqlString &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using cmdCommand As New SqlCommand(strSqlString, scConnection)

        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          Dim dsTable As New clsDsPosAdvert

          sdaAdapter.Fill(dsTable, "PosAdvert")
          Return dsTable

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Dataset lookup by AdvertGuid; no matching row gives a dataset whose PosAdvert table holds zero
  ''' rows rather than an error.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal guidAdvertGuid As System.Guid) As clsDsPosAdvert

    Try

      Dim strSqlString As String = _
              "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " " & _
              "FROM [PosAdvert]" & " " & _
              "WHERE [AdvertGuid] = @AdvertGuid"

      Using cmdCommand As New SqlCommand(strSqlString, scConnection)

        cmdCommand.CommandTimeout = 30
        ' The value is bound as a parameter, so the Guid is never formatted into the SQL text.
        cmdCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)

        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          Dim dsTable As New clsDsPosAdvert

          sdaAdapter.Fill(dsTable, "PosAdvert")
          Return dsTable

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Guid-filtered dataset read with ORDER BY applied after the WHERE clause.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidAdvertGuid As System.Guid) As clsDsPosAdvert

    Try

      Dim strSqlString As String = _
              "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " " & _
              "FROM [PosAdvert]" & " " & _
              "WHERE [AdvertGuid] = @AdvertGuid" & " " & _
              "ORDER BY " & CheckOrderBy(strOrderBy)

      Using cmdCommand As New SqlCommand(strSqlString, scConnection)

        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)

        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          Dim dsTable As New clsDsPosAdvert

          sdaAdapter.Fill(dsTable, "PosAdvert")
          Return dsTable

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Runs the same query as GetDataSet with a Guid argument. Its only difference is the GetRecord
  ''' prefix in the wrapped error message.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal guidAdvertGuid As System.Guid) As clsDsPosAdvert

    Try

      Dim strSqlString As String = _
              "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " " & _
              "FROM [PosAdvert]" & " " & _
              "WHERE [AdvertGuid] = @AdvertGuid"

      Using cmdCommand As New SqlCommand(strSqlString, scConnection)

        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)

        Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(cmdCommand)
          Dim dsTable As New clsDsPosAdvert

          sdaAdapter.Fill(dsTable, "PosAdvert")
          ' Callers get the dataset even when no record exists, so they must check the PosAdvert
          ' table's row count before reading a row.
          Return dsTable

        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      ' The GetRecord prefix lets log readers tell this single-record lookup apart from the
      ' GetDataSet calls that share its query.
      Throw New ApplicationException("clsDbPosAdvert.GetRecord: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)

    End Try

  End Function

#End Region

End Class
