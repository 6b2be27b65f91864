' Reads rows of the SystemIssuesDetails table, with its ID, date and comments columns, and returns
' them as a new typed dataset, a typed table or a single typed row. Each reader builds one SELECT
' over the same three columns. The WHERE clause is either a fixed ID-and-date match or is built
' from caller-supplied SqlParameters, where each parameter name minus its '@' names a column. The
' "Like" variants compare string-valued parameters with LIKE instead of "=". The "Sort" variants
' append an ORDER BY that GetOrderByClause first checks against the known column list. Every
' reader wraps any failure other than a thread abort in an ApplicationException that keeps the
' original as its InnerException.
Partial Friend NotInheritable Class clsDbSystemIssuesDetails


  ''' <summary>
  ''' Returns a new dataset whose "SystemIssuesDetails" table holds the rows matching both the ID
  ''' and the date; no match gives an empty table, not Nothing. No transaction is attached, and Fill
  ''' opens a closed connection for the call and closes it afterwards, while an already open
  ''' connection is left open.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldSystemIssuesID As Int64, ByVal dtfldSystemIssuesDetailsDate As Date) As clsDsSystemIssuesDetails

    Try
      Dim strSql As String
      Dim dsData As clsDsSystemIssuesDetails

      '------------------------
      ' Set up ADO objects.
      '------------------------
      strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails] WHERE [fldSystemIssuesID] = @fldSystemIssuesID AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

      ' The command gets no transaction, so SqlClient rejects it if the connection has a pending
      ' local transaction; the GetDataRow and GetDataTable overloads take the transaction for that
      ' case.
      Using scSelectCommand As New SqlClient.SqlCommand(strSql, scConnection)
        scSelectCommand.CommandTimeout = 30
        ' AddWithValue infers the SQL type from the .NET value: Int64 becomes bigint and Date
        ' becomes datetime. The date test is exact, time of day included, so a value differing
        ' only in its time finds no row.
        scSelectCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
        scSelectCommand.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)

        Using daDataAdapter As New SqlClient.SqlDataAdapter(scSelectCommand)
          dsData = New clsDsSystemIssuesDetails()
          ' Filling by table name puts the rows into the dataset's table of that name, so callers
          ' read them through that table rather than a default-named one.
          daDataAdapter.Fill(dsData, "SystemIssuesDetails")
        End Using
      End Using

      '------------------------
      ' Return results.
      '------------------------
      GetRecord = dsData

    Catch ex As Threading.ThreadAbortException
      ' Do nothing.
      Throw

    Catch ex As Exception
      ' Any failure here, such as a closed connection, an SQL error or the 30-second command
      ' timeout, reaches callers as a single ApplicationException type with the method name
      ' prefixed and the cause kept as InnerException.
      Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetRecord: Error retrieving data from table ""SystemIssuesDetails""" & ": " & ex.Message, ex)
    End Try

  End Function

  Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSystemIssuesDetails

    Try
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      ' Holds one condition per parameter. With no parameters the ParamArray is empty, no WHERE is
      ' appended, and the whole table is returned.
      Dim lsWhere As Generic.List(Of String) = New Generic.List(Of String)
      Dim dsData As clsDsSystemIssuesDetails

      ' Build SQL command select statement.
      strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

      ' Check if we got any parameters.
      For Each spParam In aspParams

        ' Check that parameter name is valid.
        If Not spParam.ParameterName.StartsWith("@") Then
          ' This exception is raised inside the Try, so the generic Catch below wraps it again.
          ' Callers find this message in the InnerException of the "Error retrieving data"
          ' exception.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Add WHERE condition.
        lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' Do we have any WHERE conditions?
      If lsWhere.Count > 0 Then

        ' Add the WHERE condition to the query.
        strSql = strSql & " WHERE " & Join(lsWhere.ToArray, " AND ")
      End If

      Using scSelectCommand As New SqlClient.SqlCommand(strSql, scConnection)
        scSelectCommand.CommandTimeout = 30
        ' The WHERE text uses each parameter's own name as its placeholder, so these parameters
        ' bind one to one. ADO.NET refuses a SqlParameter that already belongs to another
        ' command's collection, so callers need fresh parameter objects for each call.
        scSelectCommand.Parameters.AddRange(aspParams)
        Using daDataAdapter As New SqlClient.SqlDataAdapter(scSelectCommand)
          dsData = New clsDsSystemIssuesDetails()
          daDataAdapter.Fill(dsData, "SystemIssuesDetails")
        End Using
      End Using

      '------------------------
      ' Return results.
      '------------------------
      GetRecord = dsData

    Catch ex As Threading.ThreadAbortException
      ' Do nothing.
      Throw

    Catch ex As Exception
      ' Parameter-name errors and database errors both surface here as the same exception type.
      ' Only the inner exception tells them apart.
      Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetRecord: Error retrieving data from table ""SystemIssuesDetails""" & ": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Same filter building as the parameter overload of GetRecord, but a parameter whose Value is a
  ''' String is compared with LIKE. The caller supplies any wildcards, for example "%pump%" for a
  ''' comments search.
  ''' </summary>
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSystemIssuesDetails

    Try
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim lsWhere As Generic.List(Of String) = New Generic.List(Of String)
      Dim dsData As clsDsSystemIssuesDetails

      ' Build SQL command select statement.
      strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

      ' Check if we got any parameters.
      For Each spParam In aspParams

        ' Check that parameter name is valid.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Add WHERE condition.
        If TypeOf spParam.Value Is String Then
          ' The choice rests on the runtime type of Value. Only a String gets LIKE. A string with
          ' no %, _ or [ acts essentially as an exact match. Numbers, dates and DBNull.Value fall
          ' through to "=".
          lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          ' A DBNull.Value parameter compared with "=" matches no row under SQL Server's default
          ' ANSI_NULLS setting.
          lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      ' Do we have any WHERE conditions?
      If lsWhere.Count > 0 Then

        ' Add the WHERE condition to the query.
        strSql = strSql & " WHERE " & Join(lsWhere.ToArray, " AND ")
      End If

      Using scSelectCommand As New SqlClient.SqlCommand(strSql, scConnection)
        scSelectCommand.CommandTimeout = 30
        scSelectCommand.Parameters.AddRange(aspParams)
        Using daDataAdapter As New SqlClient.SqlDataAdapter(scSelectCommand)
          dsData = New clsDsSystemIssuesDetails()
          daDataAdapter.Fill(dsData, "SystemIssuesDetails")
        End Using
      End Using

      '------------------------
      ' Return results.
      '------------------------
      GetRecordLike = dsData

    Catch ex As Threading.ThreadAbortException
      ' Do nothing.
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetRecord: Error retrieving data from table ""SystemIssuesDetails""" & ": " & ex.Message, ex)
    End Try

  End Function

#Region "AutoGenerateGetDataRow"
  ''' <summary>
  ''' Reads the whole table inside the given transaction and returns only its first row, or Nothing
  ''' when the table is empty. With no ORDER BY, SQL Server decides which row comes first.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDbSystemIssuesDetails.clsDrSystemIssuesDetails

    ' Starts as Nothing so that an empty result falls through to the Return after the Try and
    ' yields Nothing.
    Dim drReturn As clsDbSystemIssuesDetails.clsDrSystemIssuesDetails = Nothing

    Try
      Dim strSql As String

      '------------------------
      ' Set up ADO objects.
      '------------------------
      strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

      ' The transaction must belong to this connection, and a connection with a pending local
      ' transaction runs only commands that carry it. Passing Nothing works only when the
      ' connection has no pending transaction.
      Using scSelectCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scSelectCommand.CommandTimeout = 30

        Using daDataAdapter As New SqlClient.SqlDataAdapter(scSelectCommand)

          ' The typed table is disposed at End Using, but the returned row stays linked to it, so
          ' callers can still read its columns.
          Using dtTable As New clsDbSystemIssuesDetails.clsDtSystemIssuesDetails()
            daDataAdapter.Fill(dtTable)

            '------------------------
            ' Return first datarow.
            '------------------------
            If dtTable.Rows.Count > 0 Then
              ' The cast works only if the typed table creates rows of the typed row class.
              ' Otherwise CType throws an InvalidCastException, which the Catch below wraps.
              drReturn = CType(dtTable.Rows(0), clsDbSystemIssuesDetails.clsDrSystemIssuesDetails)
            End If
          End Using
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Do nothing.
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetDataRow: Error retrieving data from table ""SystemIssuesDetails""" & ": " & ex.Message, ex)
    End Try

    Return drReturn

  End Function

  ''' <summary>
  ''' Same WHERE construction as the parameter overload of GetRecord, run inside the transaction.
  ''' When several rows match, only the first is returned and the rest are dropped. When none match,
  ''' the result is Nothing.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDbSystemIssuesDetails.clsDrSystemIssuesDetails

    Dim drReturn As clsDbSystemIssuesDetails.clsDrSystemIssuesDetails = Nothing

    Try
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim lsWhere As Generic.List(Of String) = New Generic.List(Of String)

      ' Build SQL command select statement.
      strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

      ' Check if we got any parameters.
      For Each spParam In aspParams

        ' Check that parameter name is valid.
        If Not spParam.ParameterName.StartsWith("@") Then
          ' Raised inside the Try, so it reaches callers wrapped in the retrieval error below.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Add WHERE condition.
        lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' Do we have any WHERE conditions?
      If lsWhere.Count > 0 Then

        ' Add the WHERE condition to the query.
        strSql = strSql & " WHERE " & Join(lsWhere.ToArray, " AND ")
      End If

      Using scSelectCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scSelectCommand.CommandTimeout = 30
        ' Parameters are added after the SQL text is final, so placeholder names and parameter
        ' names already agree.
        scSelectCommand.Parameters.AddRange(aspParams)
        Using daDataAdapter As New SqlClient.SqlDataAdapter(scSelectCommand)

          Using dtTable As New clsDbSystemIssuesDetails.clsDtSystemIssuesDetails()
            daDataAdapter.Fill(dtTable)
            If dtTable.Rows.Count > 0 Then
              ' Rows beyond the first are discarded along with the table when the Using block
              ' ends.
              drReturn = CType(dtTable.Rows(0), clsDbSystemIssuesDetails.clsDrSystemIssuesDetails)
            End If
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Do nothing.
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetDataRow: Error retrieving data from table ""SystemIssuesDetails""" & ": " & ex.Message, ex)
    End Try

    Return drReturn

  End Function

  ''' <summary>
  ''' Single-row version of the LIKE filter. A pattern can match many rows, and only the first one
  ''' returned by SQL Server is kept, or Nothing when there is none.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDbSystemIssuesDetails.clsDrSystemIssuesDetails

    Dim drReturn As clsDbSystemIssuesDetails.clsDrSystemIssuesDetails = Nothing

    Try
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim lsWhere As Generic.List(Of String) = New Generic.List(Of String)

      ' Build SQL command select statement.
      strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

      ' Check if we got any parameters.
      For Each spParam In aspParams

        ' Check that parameter name is valid.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Add WHERE condition.
        If TypeOf spParam.Value Is String Then
          ' A String value switches this condition to LIKE. Every other value type keeps "=" in
          ' the branch below.
          lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      ' Do we have any WHERE conditions?
      If lsWhere.Count > 0 Then

        ' Add the WHERE condition to the query.
        strSql = strSql & " WHERE " & Join(lsWhere.ToArray, " AND ")
      End If

      Using scSelectCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scSelectCommand.CommandTimeout = 30
        scSelectCommand.Parameters.AddRange(aspParams)
        Using daDataAdapter As New SqlClient.SqlDataAdapter(scSelectCommand)

          Using dtTable As New clsDbSystemIssuesDetails.clsDtSystemIssuesDetails()
            daDataAdapter.Fill(dtTable)
            If dtTable.Rows.Count > 0 Then
              drReturn = CType(dtTable.Rows(0), clsDbSystemIssuesDetails.clsDrSystemIssuesDetails)
            End If
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Do nothing.
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetDataRow: Error retrieving data from table ""SystemIssuesDetails""" & ": " & ex.Message, ex)
    End Try

    Return drReturn

  End Function

  ''' <summary>
  ''' Key lookup inside the transaction. Returns the matching row, or Nothing when no row has
  ''' exactly this ID and date, time of day included.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldSystemIssuesID As Int64, ByVal dtfldSystemIssuesDetailsDate As Date) As clsDbSystemIssuesDetails.clsDrSystemIssuesDetails

    Dim drReturn As clsDbSystemIssuesDetails.clsDrSystemIssuesDetails = Nothing

    Try
      Dim strSql As String

      '------------------------
      ' Set up ADO objects.
      '------------------------
      strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails] WHERE [fldSystemIssuesID] = @fldSystemIssuesID AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

      Using scSelectCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scSelectCommand.CommandTimeout = 30
        ' The values become typed parameters rather than SQL text, so the command string is the
        ' same for every ID and date.
        scSelectCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
        scSelectCommand.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)

        Using daDataAdapter As New SqlClient.SqlDataAdapter(scSelectCommand)

          Using dtTable As New clsDbSystemIssuesDetails.clsDtSystemIssuesDetails()
            daDataAdapter.Fill(dtTable)

            '------------------------
            ' Return first datarow.
            '------------------------
            If dtTable.Rows.Count > 0 Then
              drReturn = CType(dtTable.Rows(0), clsDbSystemIssuesDetails.clsDrSystemIssuesDetails)
            End If
          End Using
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Do nothing.
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetDataRow: Error retrieving data from table ""SystemIssuesDetails""" & ": " & ex.Message, ex)
    End Try

    Return drReturn

  End Function
#End Region

#Region "AutoGenerateGetDataTable"
  ''' <summary>
  ''' Loads every row of the table, unfiltered and unsorted, into a new typed table within the
  ''' transaction. An empty table returns an empty typed table.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDbSystemIssuesDetails.clsDtSystemIssuesDetails

    Try
      Dim strSql As String
      Dim dtTable As clsDbSystemIssuesDetails.clsDtSystemIssuesDetails

      strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

      Using scSelectCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scSelectCommand.CommandTimeout = 30
        Using daDataAdapter As New SqlClient.SqlDataAdapter(scSelectCommand)
          dtTable = New clsDbSystemIssuesDetails.clsDtSystemIssuesDetails()

          daDataAdapter.Fill(dtTable)
        End Using
      End Using
      ' Returns the table the adapter filled. The adapter and command are disposed by then, and
      ' the returned table is not tied to them.
      Return dtTable

    Catch ex As Threading.ThreadAbortException
      ' Do nothing.
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetDataTable: Error retrieving data from table ""SystemIssuesDetails""" & ": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' strOrderBy is checked and rebuilt by GetOrderByClause before it is concatenated. Only listed
  ''' column names and ASC or DESC reach the SQL text, and invalid text throws before any command is
  ''' created.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDbSystemIssuesDetails.clsDtSystemIssuesDetails

    Try
      Dim strSql As String
      Dim dtTable As clsDbSystemIssuesDetails.clsDtSystemIssuesDetails

      ' A Nothing strOrderBy makes Split throw a NullReferenceException inside GetOrderByClause.
      ' That exception, like its own ApplicationExceptions, is caught and wrapped by this method's
      ' Catch.
      strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails] ORDER BY " & GetOrderByClause(strOrderBy)

      Using scSelectCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scSelectCommand.CommandTimeout = 30
        Using daDataAdapter As New SqlClient.SqlDataAdapter(scSelectCommand)
          dtTable = New clsDbSystemIssuesDetails.clsDtSystemIssuesDetails()

          daDataAdapter.Fill(dtTable)
        End Using
      End Using
      Return dtTable

    Catch ex As Threading.ThreadAbortException
      ' Do nothing.
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetDataTable: Error retrieving data from table ""SystemIssuesDetails""" & ": " & ex.Message, ex)
    End Try

  End Function

  Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDbSystemIssuesDetails.clsDtSystemIssuesDetails

    Try
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim lsWhere As Generic.List(Of String) = New Generic.List(Of String)
      Dim dtTable As clsDbSystemIssuesDetails.clsDtSystemIssuesDetails

      strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

      ' Check if we got any parameters.
      For Each spParam In aspParams

        ' Check that parameter name is valid.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Add WHERE condition.
        lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' Do we have any WHERE conditions?
      If lsWhere.Count > 0 Then

        ' Add the WHERE condition to the query.
        strSql = strSql & " WHERE " & Join(lsWhere.ToArray, " AND ")
      End If

      Using scSelectCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scSelectCommand.CommandTimeout = 30
        scSelectCommand.Parameters.AddRange(aspParams)
        Using daDataAdapter As New SqlClient.SqlDataAdapter(scSelectCommand)
          dtTable = New clsDbSystemIssuesDetails.clsDtSystemIssuesDetails()

          daDataAdapter.Fill(dtTable)
        End Using
      End Using
      Return dtTable

    Catch ex As Threading.ThreadAbortException
      ' Do nothing.
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetDataTable: Error retrieving data from table ""SystemIssuesDetails""" & ": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Combines the equality filter with a validated sort. The ORDER BY is appended only after the
  ''' optional WHERE, as SQL syntax requires.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDbSystemIssuesDetails.clsDtSystemIssuesDetails

    Try
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim lsWhere As Generic.List(Of String) = New Generic.List(Of String)
      Dim dtTable As clsDbSystemIssuesDetails.clsDtSystemIssuesDetails

      strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

      ' Check if we got any parameters.
      For Each spParam In aspParams

        ' Check that parameter name is valid.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Add WHERE condition.
        lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' Do we have any WHERE conditions?
      If lsWhere.Count > 0 Then

        ' Add the WHERE condition to the query.
        strSql = strSql & " WHERE " & Join(lsWhere.ToArray, " AND ")
      End If

      ' With no parameters this gives "SELECT ... FROM [SystemIssuesDetails] ORDER BY ...",
      ' because the WHERE step was skipped.
      strSql = strSql & " ORDER BY " & GetOrderByClause(strOrderBy)
      Using scSelectCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scSelectCommand.CommandTimeout = 30
        scSelectCommand.Parameters.AddRange(aspParams)
        Using daDataAdapter As New SqlClient.SqlDataAdapter(scSelectCommand)
          dtTable = New clsDbSystemIssuesDetails.clsDtSystemIssuesDetails()

          daDataAdapter.Fill(dtTable)
        End Using
      End Using
      Return dtTable

    Catch ex As Threading.ThreadAbortException
      ' Do nothing.
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetDataTable: Error retrieving data from table ""SystemIssuesDetails""" & ": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Table-returning version of the LIKE filter. String values match as patterns, and all other
  ''' values match by equality.
  ''' </summary>
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDbSystemIssuesDetails.clsDtSystemIssuesDetails

    Try
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim lsWhere As Generic.List(Of String) = New Generic.List(Of String)
      Dim dtTable As clsDbSystemIssuesDetails.clsDtSystemIssuesDetails

      strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

      ' Check if we got any parameters.
      For Each spParam In aspParams

        ' Check that parameter name is valid.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Add WHERE condition.
        If TypeOf spParam.Value Is String Then
          ' For example, "@fldSystemIssuesDetailsComments" with value "%valve%" gives
          ' "[fldSystemIssuesDetailsComments] LIKE @fldSystemIssuesDetailsComments", matching any
          ' comment that contains the text.
          lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      ' Do we have any WHERE conditions?
      If lsWhere.Count > 0 Then

        ' Add the WHERE condition to the query.
        strSql = strSql & " WHERE " & Join(lsWhere.ToArray, " AND ")
      End If

      Using scSelectCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scSelectCommand.CommandTimeout = 30
        scSelectCommand.Parameters.AddRange(aspParams)
        Using daDataAdapter As New SqlClient.SqlDataAdapter(scSelectCommand)
          dtTable = New clsDbSystemIssuesDetails.clsDtSystemIssuesDetails()

          daDataAdapter.Fill(dtTable)
        End Using
      End Using
      Return dtTable

    Catch ex As Threading.ThreadAbortException
      ' Do nothing.
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetDataTable: Error retrieving data from table ""SystemIssuesDetails""" & ": " & ex.Message, ex)
    End Try

  End Function

  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDbSystemIssuesDetails.clsDtSystemIssuesDetails

    Try
      Dim strSql As String
      Dim spParam As SqlClient.SqlParameter
      Dim lsWhere As Generic.List(Of String) = New Generic.List(Of String)
      Dim dtTable As clsDbSystemIssuesDetails.clsDtSystemIssuesDetails

      strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

      ' Check if we got any parameters.
      For Each spParam In aspParams

        ' Check that parameter name is valid.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Add WHERE condition.
        If TypeOf spParam.Value Is String Then
          lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      ' Do we have any WHERE conditions?
      If lsWhere.Count > 0 Then

        ' Add the WHERE condition to the query.
        strSql = strSql & " WHERE " & Join(lsWhere.ToArray, " AND ")
      End If

      ' The sort text is validated even when the filter is empty, so a bad sort fails before any
      ' query runs.
      strSql = strSql & " ORDER BY " & GetOrderByClause(strOrderBy)
      Using scSelectCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scSelectCommand.CommandTimeout = 30
        scSelectCommand.Parameters.AddRange(aspParams)
        Using daDataAdapter As New SqlClient.SqlDataAdapter(scSelectCommand)
          dtTable = New clsDbSystemIssuesDetails.clsDtSystemIssuesDetails()

          daDataAdapter.Fill(dtTable)
        End Using
      End Using
      Return dtTable

    Catch ex As Threading.ThreadAbortException
      ' Do nothing.
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetDataTable: Error retrieving data from table ""SystemIssuesDetails""" & ": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Same fixed ID-and-date lookup as GetDataRow, but returns all matching rows as a table. No
  ''' match gives an empty table, not Nothing.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldSystemIssuesID As Int64, ByVal dtfldSystemIssuesDetailsDate As Date) As clsDbSystemIssuesDetails.clsDtSystemIssuesDetails

    Try
      Dim strSql As String
      Dim dtTable As clsDbSystemIssuesDetails.clsDtSystemIssuesDetails

      strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails] WHERE [fldSystemIssuesID] = @fldSystemIssuesID AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

      Using scSelectCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scSelectCommand.CommandTimeout = 30
        scSelectCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
        scSelectCommand.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)
        Using daDataAdapter As New SqlClient.SqlDataAdapter(scSelectCommand)
          dtTable = New clsDbSystemIssuesDetails.clsDtSystemIssuesDetails()

          daDataAdapter.Fill(dtTable)
        End Using
      End Using
      Return dtTable

    Catch ex As Threading.ThreadAbortException
      ' Do nothing.
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetDataTable: Error retrieving data from table ""SystemIssuesDetails""" & ": " & ex.Message, ex)
    End Try

  End Function
#End Region

  ''' <summary>
  ''' Turns a caller's comma-separated sort text into an ORDER BY list built only from known column
  ''' names and ASC or DESC. Any term it cannot parse or match throws an ApplicationException with
  ''' the full expression.
  ''' </summary>
  Private Shared Function GetOrderByClause(ByVal strOrderBy As String) As String

    ' The accepted column names. A match is case-insensitive, and the output always uses the
    ' spelling in this list.
    Dim astrColumns() As String = {"fldSystemIssuesID", "fldSystemIssuesDetailsDate", "fldSystemIssuesDetailsComments"}
    Dim lsOrder As Generic.List(Of String) = New Generic.List(Of String)

    ' Each comma-separated term is "column" or "column direction". An empty expression, or an
    ' empty term from a trailing or doubled comma, splits into no parts and throws below.
    For Each strTerm As String In strOrderBy.Split(","c)
      ' Splitting on an empty separator array splits on whitespace, and RemoveEmptyEntries drops
      ' runs of spaces. So "fldSystemIssuesID   desc" gives two parts, while "fldSystemIssuesID
      ' DESC NULLS" gives three and is rejected.
      Dim astrParts() As String = strTerm.Split(New Char() {}, StringSplitOptions.RemoveEmptyEntries)
      If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
        Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
      End If

      ' Column name, optionally qualified and bracketed.
      Dim strColumn As String = astrParts(0)
      ' Any qualifier before the last dot is dropped: "t.[fldSystemIssuesID]" becomes
      ' "[fldSystemIssuesID]", and "dbo.t.fldSystemIssuesID" becomes "fldSystemIssuesID".
      Dim intDot As Integer = strColumn.LastIndexOf("."c)
      If intDot >= 0 Then
        strColumn = strColumn.Substring(intDot + 1)
      End If
      ' Removing the brackets lets "[fldSystemIssuesID]" and "fldSystemIssuesID" match the same
      ' list entry.
      strColumn = strColumn.TrimStart("["c).TrimEnd("]"c)

      Dim strName As String = Nothing
      For Each strCandidate As String In astrColumns
        ' Ordinal, case-insensitive comparison, so "FLDSYSTEMISSUESID" matches "fldSystemIssuesID"
        ' regardless of the current culture.
        If String.Equals(strCandidate, strColumn, StringComparison.OrdinalIgnoreCase) Then
          strName = strCandidate
          Exit For
        End If
      Next
      If strName Is Nothing Then
        ' The message quotes the whole expression, not just the failing term, so callers see their
        ' complete input.
        Throw New ApplicationException("Invalid sort column: " & strOrderBy)
      End If

      ' An empty direction leaves the sort order to SQL's default, which is ascending.
      Dim strDirection As String = ""
      If astrParts.Length = 2 Then
        ' The direction is upper-cased before comparison, so "desc" and "Desc" are accepted and
        ' emitted as " DESC". Anything else, such as "DOWN", throws.
        Select Case astrParts(1).ToUpperInvariant()
          Case "ASC"
            strDirection = " ASC"
          Case "DESC"
            strDirection = " DESC"
          Case Else
            Throw New ApplicationException("Invalid sort direction: " & strOrderBy)
        End Select
      End If

      ' The term is rebuilt from the list entry, not from the caller's text, and is always
      ' bracketed.
      lsOrder.Add("[" & strName & "]" & strDirection)
    Next

    ' Example: "fldSystemIssuesDetailsDate desc, t.[fldsystemissuesid]" becomes
    ' "[fldSystemIssuesDetailsDate] DESC, [fldSystemIssuesID]".
    Return Join(lsOrder.ToArray, ", ")

  End Function


End Class
