' Loads rows of the BoningEntryStatus table into a caller's DataSet under the table name
' "BoningEntryStatus", through overloads that differ in how rows are chosen, ordered and
' connected. Filtered overloads turn each SqlParameter's name, minus its '@', into a column test
' joined with AND, and bind those same parameter objects to the command; the Like forms use LIKE
' for string values. Sort overloads append whatever OrderByTerm returns after ORDER BY. Overloads
' without a connection open and close their own from Connection.PcsConnectionString, while the
' others run on the caller's connection and, where given, its transaction. Every failure except a
' thread abort reaches the caller as an ApplicationException wrapping the original.
Partial Friend NotInheritable Class clsDbBoningEntryStatus


#Region " Fill Methods "

  ' Returns all records in the table.
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    ' Everything, including the parameter name check below, runs inside this Try, so a bad name
    ' reaches the caller as an ApplicationException wrapped inside a second one whose message
    ' carries the table prefix.
    Try
      Dim strSql As String
      Dim spParameter As SqlClient.SqlParameter
      Dim strWhere As New List(Of String)

      ' Only these three columns are read; a column added to the table will not reach the DataSet
      ' until it is listed here and in every other overload's SELECT.
      strSql = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], " & _
        "[fldBoningEntryStatusActive] " & _
        "FROM [BoningEntryStatus]"

      ' Add all the WHERE clauses.
      For Each spParameter In aspParams
        ' The '@' is required because each name is used twice below: stripped as the column name
        ' and kept as the placeholder. A name such as "fldBoningEntryStatusActive" is rejected
        ' before any SQL runs.
        If spParameter.ParameterName.StartsWith("@") = False Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' Trim removes '@' from both ends, so "@fldBoningEntryStatusActive" gives
        ' "[fldBoningEntryStatusActive] = @fldBoningEntryStatusActive". The parameter name must
        ' therefore equal a column name; an unknown column fails at the server, not here.
        strWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
      Next

      ' Add the WHERE command.
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

      ' By this point two parameters, @fldBoningEntryStatusActive and @fldBoningEntryStatusID,
      ' have produced "... WHERE [fldBoningEntryStatusActive] = @fldBoningEntryStatusActive AND
      ' [fldBoningEntryStatusID] = @fldBoningEntryStatusID"; with an empty ParamArray WHERE is
      ' omitted and every row is read.
      Using cnView As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        ' A fresh connection is opened for each call and disposed at End Using, so nothing is
        ' shared between calls or left open afterwards.
        cnView.Open()

        Using cmView As New SqlClient.SqlCommand(strSql, cnView)
          ' CommandTimeout is in seconds; a query running past 30 s raises a SqlException that the
          ' Catch below wraps.
          cmView.CommandTimeout = 30
          ' The caller's SqlParameter objects themselves are added, and each one matches the
          ' placeholder built from its own name above, so the order they are passed in does not
          ' matter.
          cmView.Parameters.AddRange(aspParams)

          Using daView As New SqlClient.SqlDataAdapter(cmView)
            ' DataAdapter.Fill creates a table named "BoningEntryStatus" in the DataSet if none
            ' exists, otherwise adds the fetched rows to it; filling the same DataSet twice
            ' without clearing it duplicates rows unless that table has a primary key.
            daView.Fill(dsDataSet, "BoningEntryStatus")
          End Using

        End Using

        ' If Fill throws, this Close is skipped and the connection is closed by disposal at End
        ' Using instead.
        cnView.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      ' ThreadAbortException is rethrown unchanged rather than wrapped; the runtime re-raises it
      ' at the end of a Catch anyway, so wrapping it would not stop the abort.
      Throw
    Catch ex As Exception
      ' The wrapper keeps the original exception as InnerException and adds its message to a fixed
      ' prefix naming Fill, which the sort, Like and key overloads use too.
      Throw New System.ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
    End Try
  End Sub

  ' Returns all records in the table.
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    ' Same equality filter as the first Fill, with the text produced by OrderByTerm appended as
    ' the ORDER BY clause.
    Try
      Dim strSql As String
      Dim spParameter As SqlClient.SqlParameter
      Dim strWhere As New List(Of String)

      strSql = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], " & _
        "[fldBoningEntryStatusActive] " & _
        "FROM [BoningEntryStatus]"

      ' Add all the WHERE clauses.
      For Each spParameter In aspParams
        If spParameter.ParameterName.StartsWith("@") = False Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' Equality only, whatever the value's type; FillLikeSort is the sorted variant that
        ' switches string values to LIKE.
        strWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
      Next

      ' Add the WHERE command.
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
      ' strOrderBy is inserted as SQL text, not as a parameter. It must be a valid ordering such
      ' as "[fldBoningEntryStatusDescription] DESC", and an empty string leaves the rows
      ' unsorted.
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      ' The ORDER BY was appended after the WHERE, so one parameter gives "... WHERE
      ' [fldBoningEntryStatusActive] = @fldBoningEntryStatusActive ORDER BY " followed by the
      ' OrderByTerm result.
      Using cnView As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnView.Open()

        Using cmView As New SqlClient.SqlCommand(strSql, cnView)
          cmView.CommandTimeout = 30
          cmView.Parameters.AddRange(aspParams)

          Using daView As New SqlClient.SqlDataAdapter(cmView)
            daView.Fill(dsDataSet, "BoningEntryStatus")
          End Using

        End Using

        cnView.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
    End Try
  End Sub

  ' Returns all records in the table.
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String
      Dim spParameter As SqlClient.SqlParameter
      Dim strWhere As New List(Of String)

      strSql = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], " & _
        "[fldBoningEntryStatusActive] " & _
        "FROM [BoningEntryStatus]"

      ' Add all the WHERE clauses.
      For Each spParameter In aspParams
        If spParameter.ParameterName.StartsWith("@") = False Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' Only a value whose runtime type is String switches the test to LIKE, so wildcards go in
        ' the value: "Open%" matches descriptions starting with Open. Nothing, DBNull, numbers and
        ' Booleans fall to = below, and a SqlString value is not a String and also gets =.
        If TypeOf spParameter.Value Is String Then
          ' A string value containing no wildcard characters makes this test match only that exact
          ' text.
          strWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
        Else
          ' A Boolean for fldBoningEntryStatusActive or a Long for fldBoningEntryStatusID takes
          ' this path.
          strWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
        End If
      Next

      ' Add the WHERE command.
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

      Using cnView As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnView.Open()

        Using cmView As New SqlClient.SqlCommand(strSql, cnView)
          cmView.CommandTimeout = 30
          ' The values are sent untouched; the choice between LIKE and = was made only in the SQL
          ' text above.
          cmView.Parameters.AddRange(aspParams)

          Using daView As New SqlClient.SqlDataAdapter(cmView)
            daView.Fill(dsDataSet, "BoningEntryStatus")
          End Using

        End Using

        cnView.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
    End Try
  End Sub

  ' Returns all records in the table.
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String
      Dim spParameter As SqlClient.SqlParameter
      Dim strWhere As New List(Of String)

      strSql = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], " & _
        "[fldBoningEntryStatusActive] " & _
        "FROM [BoningEntryStatus]"

      ' Add all the WHERE clauses.
      For Each spParameter In aspParams
        If spParameter.ParameterName.StartsWith("@") = False Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' Mixes LIKE and = per parameter as FillLike does: a String description and a Boolean
        ' active flag give "[fldBoningEntryStatusDescription] LIKE
        ' @fldBoningEntryStatusDescription AND [fldBoningEntryStatusActive] =
        ' @fldBoningEntryStatusActive".
        If TypeOf spParameter.Value Is String Then
          strWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
        Else
          strWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
        End If
      Next

      ' Add the WHERE command.
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
      ' Appended after the WHERE line so the statement stays valid with or without filters; moving
      ' it earlier would place the filters after ORDER BY.
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cnView As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnView.Open()

        Using cmView As New SqlClient.SqlCommand(strSql, cnView)
          cmView.CommandTimeout = 30
          cmView.Parameters.AddRange(aspParams)

          Using daView As New SqlClient.SqlDataAdapter(cmView)
            daView.Fill(dsDataSet, "BoningEntryStatus")
          End Using

        End Using

        cnView.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
    End Try
  End Sub


  '   Returns records based on the primary key.
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldBoningEntryStatusID As Long)
    Try
      Dim strSql As String

      ' The key is the only filter and is bound as a parameter; an ID with no matching row adds
      ' nothing to the DataSet and raises no error.
      strSql = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], " & _
        "[fldBoningEntryStatusActive] " & _
        "FROM [BoningEntryStatus] " & _
        "WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

      Using cnView As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnView.Open()

        Using cmView As New SqlClient.SqlCommand(strSql, cnView)
          cmView.CommandTimeout = 30
          ' AddWithValue infers the SQL type from the Long, so the key is sent as bigint.
          cmView.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)

          Using daView As New SqlClient.SqlDataAdapter(cmView)
            daView.Fill(dsDataSet, "BoningEntryStatus")
          End Using

        End Using

        cnView.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
    End Try
  End Sub

  '   Returns records based on the primary key.
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldBoningEntryStatusID As Long)
    Try
      Dim strSql As String

      ' OrderByTerm runs while this string is built, before the connection opens, so an exception
      ' from it arrives wrapped like any query error.
      strSql = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], " & _
        "[fldBoningEntryStatusActive] " & _
        "FROM [BoningEntryStatus] " & _
        "WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID" & _
        " ORDER BY " & OrderByTerm(strOrderBy)

      Using cnView As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnView.Open()

        Using cmView As New SqlClient.SqlCommand(strSql, cnView)
          cmView.CommandTimeout = 30
          cmView.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)

          Using daView As New SqlClient.SqlDataAdapter(cmView)
            daView.Fill(dsDataSet, "BoningEntryStatus")
          End Using

        End Using

        cnView.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
    End Try
  End Sub


#Region " With Connection With No Parameters "

  ' Returns all records in the table.
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
    ' The caller owns scConnection: it is neither opened nor closed here, and DataAdapter.Fill
    ' opens a closed connection for the read and closes it again, while an already open one stays
    ' open.
    Try
      Dim strSql As String
      strSql = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], " & _
        "[fldBoningEntryStatusActive] " & _
        "FROM [BoningEntryStatus]"

      ' If scConnection has a pending transaction, this command has none attached and SqlClient
      ' refuses to run it; the transaction overloads further down cover that case.
      Using cmView As New SqlClient.SqlCommand(strSql, scConnection)
              cmView.CommandTimeout = 30

        Using daView As New SqlClient.SqlDataAdapter(cmView)
          daView.Fill(dsDataSet, "BoningEntryStatus")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
    End Try
  End Sub

  ' Returns all records in the table.
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
    Try
      Dim strSql As String
      strSql = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], " & _
        "[fldBoningEntryStatusActive] " & _
        "FROM [BoningEntryStatus]" & _
        " ORDER BY " & OrderByTerm(strOrderBy)
      ' Only the command and adapter are disposed here; scConnection stays usable by the caller
      ' afterwards.
      Using cmView As New SqlClient.SqlCommand(strSql, scConnection)
              cmView.CommandTimeout = 30

        Using daView As New SqlClient.SqlDataAdapter(cmView)
          daView.Fill(dsDataSet, "BoningEntryStatus")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
    End Try
  End Sub


#End Region

#Region " With Connection With Parameters "

  ' Returns all records in the table.
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    ' Builds the same WHERE as the self-connecting Fill, but runs on the caller's connection with
    ' the state rules described for the connection overloads above.
    Try
      Dim strSql As String
      Dim spParameter As SqlClient.SqlParameter
      Dim strWhere As New List(Of String)

      strSql = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], " & _
        "[fldBoningEntryStatusActive] " & _
        "FROM [BoningEntryStatus]"

      ' Add all the WHERE clauses.
      For Each spParameter In aspParams
        If spParameter.ParameterName.StartsWith("@") = False Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' The same parameter objects go into the command below, so each name produces both the
        ' column test and the bound value.
        strWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
      Next

      ' Add the WHERE command.
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

      Using cmView As New SqlClient.SqlCommand(strSql, scConnection)
              cmView.CommandTimeout = 30
        cmView.Parameters.AddRange(aspParams)

        Using daView As New SqlClient.SqlDataAdapter(cmView)
          daView.Fill(dsDataSet, "BoningEntryStatus")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
    End Try
  End Sub

  ' Returns all records in the table.
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String
      Dim spParameter As SqlClient.SqlParameter
      Dim strWhere As New List(Of String)

      strSql = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], " & _
        "[fldBoningEntryStatusActive] " & _
        "FROM [BoningEntryStatus]"

      ' Add all the WHERE clauses.
      For Each spParameter In aspParams
        If spParameter.ParameterName.StartsWith("@") = False Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        strWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
      Next

      ' Add the WHERE command.
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
      ' The order of the two appends matters: filters first, then ORDER BY, as in the
      ' self-connecting FillSort.
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmView As New SqlClient.SqlCommand(strSql, scConnection)
              cmView.CommandTimeout = 30
        cmView.Parameters.AddRange(aspParams)

        Using daView As New SqlClient.SqlDataAdapter(cmView)
          daView.Fill(dsDataSet, "BoningEntryStatus")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
    End Try
  End Sub

  ' Returns all records in the table.
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String
      Dim spParameter As SqlClient.SqlParameter
      Dim strWhere As New List(Of String)

      strSql = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], " & _
        "[fldBoningEntryStatusActive] " & _
        "FROM [BoningEntryStatus]"

      ' Add all the WHERE clauses.
      For Each spParameter In aspParams
        If spParameter.ParameterName.StartsWith("@") = False Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' As in FillLike, only the runtime String test decides between LIKE and =, here on the
        ' caller's connection.
        If TypeOf spParameter.Value Is String Then
          strWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
        Else
          strWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
        End If
      Next

      ' Add the WHERE command.
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

      Using cmView As New SqlClient.SqlCommand(strSql, scConnection)
              cmView.CommandTimeout = 30
        cmView.Parameters.AddRange(aspParams)

        Using daView As New SqlClient.SqlDataAdapter(cmView)
          daView.Fill(dsDataSet, "BoningEntryStatus")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
    End Try
  End Sub

  ' Returns all records in the table.
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String
      Dim spParameter As SqlClient.SqlParameter
      Dim strWhere As New List(Of String)

      strSql = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], " & _
        "[fldBoningEntryStatusActive] " & _
        "FROM [BoningEntryStatus]"

      ' Add all the WHERE clauses.
      For Each spParameter In aspParams
        If spParameter.ParameterName.StartsWith("@") = False Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        If TypeOf spParameter.Value Is String Then
          ' Leading and trailing '@' are trimmed for the column name while the placeholder keeps
          ' the full name, so both refer to the same parameter.
          strWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
        Else
          strWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
        End If
      Next

      ' Add the WHERE command.
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmView As New SqlClient.SqlCommand(strSql, scConnection)
              cmView.CommandTimeout = 30
        ' Binding happens after the SQL text is final; the adapter then executes it once on
        ' scConnection.
        cmView.Parameters.AddRange(aspParams)

        Using daView As New SqlClient.SqlDataAdapter(cmView)
          daView.Fill(dsDataSet, "BoningEntryStatus")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
    End Try
  End Sub


#End Region


  '   Returns records based on the primary key.
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldBoningEntryStatusID As Long)
    ' Key lookup on the caller's connection; the ID is bound as bigint exactly as in the
    ' self-connecting key overload, and an unknown ID adds no rows.
    Try
      Dim strSql As String
      strSql = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], " & _
        "[fldBoningEntryStatusActive] " & _
        "FROM [BoningEntryStatus] " & _
        "WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

      Using cmView As New SqlClient.SqlCommand(strSql, scConnection)
              cmView.CommandTimeout = 30
        cmView.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)

        Using daView As New SqlClient.SqlDataAdapter(cmView)
          daView.Fill(dsDataSet, "BoningEntryStatus")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
    End Try
  End Sub

  '   Returns records based on the primary key.
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldBoningEntryStatusID As Long)
    Try
      Dim strSql As String
      ' Same as the key Fill above with the OrderByTerm result appended after the WHERE, built
      ' before any use of scConnection.
      strSql = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], " & _
        "[fldBoningEntryStatusActive] " & _
        "FROM [BoningEntryStatus] " & _
        "WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID" & _
        " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmView As New SqlClient.SqlCommand(strSql, scConnection)
              cmView.CommandTimeout = 30
        cmView.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)

        Using daView As New SqlClient.SqlDataAdapter(cmView)
          daView.Fill(dsDataSet, "BoningEntryStatus")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
    End Try
  End Sub


#Region " With Transaction With No Parameters "

  ' Returns all records in the table.
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
    ' stTransaction must belong to scConnection; SqlClient rejects a command whose transaction is
    ' tied to another connection or already completed.
    Try
      Dim strSql As String
      strSql = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], " & _
        "[fldBoningEntryStatusActive] " & _
        "FROM [BoningEntryStatus]"
      ' Reading inside the transaction lets the query see rows that transaction has written but
      ' not yet committed.
      Using cmView As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
              cmView.CommandTimeout = 30

        Using daView As New SqlClient.SqlDataAdapter(cmView)
          daView.Fill(dsDataSet, "BoningEntryStatus")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
    End Try
  End Sub

  ' Returns all records in the table.
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
    Try
      Dim strSql As String
      ' Unfiltered read inside the caller's transaction, ordered by the OrderByTerm result
      ' appended after the FROM clause.
      strSql = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], " & _
        "[fldBoningEntryStatusActive] " & _
        "FROM [BoningEntryStatus]" & _
        " ORDER BY " & OrderByTerm(strOrderBy)
      Using cmView As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
              cmView.CommandTimeout = 30

        Using daView As New SqlClient.SqlDataAdapter(cmView)
          daView.Fill(dsDataSet, "BoningEntryStatus")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
    End Try
  End Sub


#End Region

#Region " With Transaction With Parameters "

  ' Returns all records in the table.
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    ' Same WHERE construction as the other filtered Fill overloads, here run inside the caller's
    ' transaction.
    Try
      Dim strSql As String
      Dim spParameter As SqlClient.SqlParameter
      Dim strWhere As New List(Of String)

      strSql = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], " & _
        "[fldBoningEntryStatusActive] " & _
        "FROM [BoningEntryStatus]"

      ' Add all the WHERE clauses.
      For Each spParameter In aspParams
        If spParameter.ParameterName.StartsWith("@") = False Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        strWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
      Next

      ' Add the WHERE command.
      If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

      ' The command only joins the caller's transaction; nothing here commits or rolls it back, so
      ' that decision stays with the caller even after a wrapped failure.
      Using cmView As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
              cmView.CommandTimeout = 30
        cmView.Parameters.AddRange(aspParams)

        Using daView As New SqlClient.SqlDataAdapter(cmView)
          daView.Fill(dsDataSet, "BoningEntryStatus")
        End Using

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New System.ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
    End Try
  End Sub


#End Region


#End Region


End Class
