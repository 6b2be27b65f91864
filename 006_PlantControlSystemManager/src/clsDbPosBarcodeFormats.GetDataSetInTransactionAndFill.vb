' Reads rows of the PosBarcodeFormats table (ID, PrefixMatch, DataFormat) through two families of
' shared methods. The GetDataSet and GetRecord methods run on a connection and transaction that
' the caller supplies, and each returns a new clsDsPosBarcodeFormats. The Fill methods open their
' own connection from Connection.PcsConnectionString, load rows into a DataSet that the caller
' passes in, and then close that connection. Optional filters arrive as SqlParameter objects: each
' name, minus its '@', becomes a column in an AND-joined WHERE clause, the Like variants compare
' string values with LIKE, and the Sort variants append ORDER BY with the text from OrderByTerm.
' Each method rethrows ThreadAbortException untouched and wraps any other failure in an
' ApplicationException that keeps the original as InnerException.
Partial Friend NotInheritable Class clsDbPosBarcodeFormats

#Region "GetDataSet Methods"

  ''' <summary>
  ''' Returns every row of the table, ordered by OrderByTerm(strOrderBy). It runs on the caller's
  ''' connection and transaction, and no WHERE clause is built, so the whole table is read.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction) As clsDsPosBarcodeFormats

    Try

      ' The value OrderByTerm returns is placed verbatim after ORDER BY, so it must be valid SQL
      ' for this table. Otherwise the server rejects the statement and the error is wrapped below.
      Dim strSQL As String = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats] ORDER BY " & OrderByTerm(strOrderBy)
      ' The command must carry stTransaction when the connection has an open transaction, because
      ' SqlCommand refuses to run on such a connection otherwise. The connection is neither opened
      ' nor closed here, so its state stays with the caller.
      Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        ' The timeout is in seconds. A slower read raises a SqlException, which ends up wrapped in
        ' the ApplicationException below.
        cmdSelect.CommandTimeout = 30
        Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
          Dim dsDataSet As New clsDsPosBarcodeFormats
          ' The adapter fills a table named PosBarcodeFormats inside the fresh typed data set,
          ' which the caller then owns. When no rows match, that table is simply empty.
          daData.Fill(dsDataSet, "PosBarcodeFormats")
          Return dsDataSet
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' A ThreadAbortException passes through unwrapped so an abort is not disguised as a data
      ' error, and Throw without an argument keeps its stack trace.
      Throw

    Catch ex As Exception
      ' Any other failure becomes an ApplicationException carrying the inner message, with the
      ' original kept as InnerException. This covers SQL errors, timeouts and the '@' check in the
      ' filtering overloads.
      Throw New System.ApplicationException("clsDbPosBarcodeFormats.GetDataSet: " & _
                                            "Error retrieving data from table ""PosBarcodeFormats"": " & _
                                            ex.Message, _
                                            ex)

    End Try

  End Function

  Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosBarcodeFormats

    Try

      '--Build the SQL SELECT statement.
      Dim strSQL As String
      ' Holds one condition per parameter until they are joined with AND.
      Dim asCondition As New List(Of String)

      strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

      ' Each parameter name doubles as the column name, so parameters must be named after real
      ' columns of PosBarcodeFormats. A name like @Foo reaches the server as [Foo] and fails
      ' there.
      For Each spParam As SqlClient.SqlParameter In aspParams
        '--Validate the parameter.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Trim strips '@' from both ends of the name, so "@DataFormat" becomes the bracketed
        ' column [DataFormat]. The untrimmed name stays on the right as the placeholder that the
        ' bound value fills.
        asCondition.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                        spParam.ParameterName)
      Next

      ' Join puts AND only between conditions, so a single parameter yields one condition with no
      ' AND.
      If asCondition.Count > 0 Then strSQL &= " WHERE " & Join(asCondition.ToArray, " AND ")

      Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        ' The caller's own SqlParameter objects join this command's collection, so the values they
        ' hold now are what the server compares. A SqlParameter that already belongs to another
        ' command's collection is rejected at this point.
        cmdSelect.Parameters.AddRange(aspParams)
        Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
          Dim dsDataSet As New clsDsPosBarcodeFormats
          daData.Fill(dsDataSet, "PosBarcodeFormats")
          Return dsDataSet
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosBarcodeFormats.GetDataSet: " & _
                                            "Error retrieving data from table ""PosBarcodeFormats"": " & _
                                            ex.Message, _
                                            ex)

    End Try

  End Function

  ''' <summary>
  ''' Combines the equality filter of the ParamArray GetDataSet with the ordering of the
  ''' parameterless GetDataSetSort. All of it runs on the caller's connection and transaction.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosBarcodeFormats
    Try

      '--Build the SQL SELECT statement.
      Dim strSQL As String
      Dim asCondition As New List(Of String)

      strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        '--Validate the parameter.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        asCondition.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                        spParam.ParameterName)
      Next

      If asCondition.Count > 0 Then strSQL &= " WHERE " & Join(asCondition.ToArray, " AND ")
      ' ORDER BY is appended only after the WHERE clause, because SQL requires that order. With no
      ' parameters, the text is the full-table select plus ORDER BY.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        ' Parameters are bound after the text is complete, and the text refers to each one by the
        ' same name it carries.
        cmdSelect.Parameters.AddRange(aspParams)
        Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
          Dim dsDataSet As New clsDsPosBarcodeFormats
          daData.Fill(dsDataSet, "PosBarcodeFormats")
          Return dsDataSet
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosBarcodeFormats.GetDataSet: " & _
                                            "Error retrieving data from table ""PosBarcodeFormats"": " & _
                                            ex.Message, _
                                            ex)

    End Try
  End Function

  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosBarcodeFormats

    Try

      '--Build the SQL SELECT statement.
      Dim strSQL As String
      Dim asCondition As New List(Of String)

      strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        '--Validate the parameter.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The test looks at the run-time Value, not at the SqlDbType. A Nothing or DBNull value is
        ' not a String, so it falls to '='. Under SQL Server's default ANSI_NULLS setting, a
        ' comparison with NULL matches no row.
        If TypeOf spParam.Value Is String Then
          asCondition.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & _
                          spParam.ParameterName)
        Else
          asCondition.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                          spParam.ParameterName)
        End If
      Next

      If asCondition.Count > 0 Then strSQL &= " WHERE " & Join(asCondition.ToArray, " AND ")

      Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        ' Because the comparison operator was chosen from each Value at build time, changing a
        ' Value's type after this point would not change the operator.
        cmdSelect.Parameters.AddRange(aspParams)
        Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
          Dim dsDataSet As New clsDsPosBarcodeFormats
          daData.Fill(dsDataSet, "PosBarcodeFormats")
          Return dsDataSet
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosBarcodeFormats.GetDataSet: " & _
                                            "Error retrieving data from table ""PosBarcodeFormats"": " & _
                                            ex.Message, _
                                            ex)

    End Try

  End Function

  ''' <summary>
  ''' Applies LIKE filtering as in GetDataSetLike and then the ORDER BY term. It returns a new data
  ''' set read through the caller's connection and transaction.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosBarcodeFormats

    Try

      '--Build the SQL SELECT statement.
      Dim strSQL As String
      Dim asCondition As New List(Of String)

      strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        '--Validate the parameter.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Strings get LIKE and every other type gets exact equality. A string containing no % or _
        ' wildcard matches the same rows as an equality test.
        If TypeOf spParam.Value Is String Then
          asCondition.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & _
                          spParam.ParameterName)
        Else
          asCondition.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                          spParam.ParameterName)
        End If
      Next

      If asCondition.Count > 0 Then strSQL &= " WHERE " & Join(asCondition.ToArray, " AND ")
      ' The sort text follows the WHERE clause, or follows the bare SELECT when no parameters were
      ' passed.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
        Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
          Dim dsDataSet As New clsDsPosBarcodeFormats
          daData.Fill(dsDataSet, "PosBarcodeFormats")
          Return dsDataSet
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosBarcodeFormats.GetDataSet: " & _
                                            "Error retrieving data from table ""PosBarcodeFormats"": " & _
                                            ex.Message, _
                                            ex)

    End Try

  End Function

  ''' <summary>
  ''' Fetches rows whose ID equals intID. An unknown ID returns an empty table rather than raising
  ''' an error. The SQL and the result are the same as GetRecord with an Integer.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal intID As Integer) As clsDsPosBarcodeFormats

    Try

      '--Build the SQL SELECT statement.
      Dim strSQL As String = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats] WHERE [ID] = @ID"

      Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        ' AddWithValue infers the SQL type from the Integer, so @ID is sent as int.
        cmdSelect.Parameters.AddWithValue("@ID", intID)

        Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
          Dim dsDataSet As New clsDsPosBarcodeFormats
          daData.Fill(dsDataSet, "PosBarcodeFormats")
          Return dsDataSet
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosBarcodeFormats.GetDataSet: " & _
                                            "Error retrieving data from table ""PosBarcodeFormats"": " & _
                                            ex.Message, _
                                            ex)

    End Try

  End Function

  ''' <summary>
  ''' Runs the same ID query as the Integer GetDataSet. Whether the row was found shows only in the
  ''' row count of the returned table.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, ByVal intID As Integer) _
        As clsDsPosBarcodeFormats

    Try

      '--Build the SQL SELECT statement.
      Dim strSQL As String = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats] WHERE [ID] = @ID"

      Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        ' This is the only value bound, so the query text is fixed and needs no building.
        cmdSelect.Parameters.AddWithValue("@ID", intID)

        Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
          Dim dsDataSet As New clsDsPosBarcodeFormats
          daData.Fill(dsDataSet, "PosBarcodeFormats")
          Return dsDataSet
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosBarcodeFormats.GetRecord: " & _
                                            "Error retrieving data from table ""PosBarcodeFormats"": " & _
                                            ex.Message, _
                                            ex)

    End Try

  End Function

  ''' <summary>
  ''' Builds the same equality WHERE clause as the ParamArray GetDataSet. Nothing limits the result
  ''' to one row, so every matching row is returned.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosBarcodeFormats

    Try

      '--Build the SQL SELECT statement.
      Dim strSQL As String
      Dim asCondition As New List(Of String)

      strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        '--Validate the parameter.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        asCondition.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                        spParam.ParameterName)
      Next

      ' With no parameters, this overload also returns the entire table.
      If asCondition.Count > 0 Then strSQL &= " WHERE " & Join(asCondition.ToArray, " AND ")

      Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
        Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
          Dim dsDataSet As New clsDsPosBarcodeFormats
          daData.Fill(dsDataSet, "PosBarcodeFormats")
          Return dsDataSet
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosBarcodeFormats.GetRecord: " & _
                                            "Error retrieving data from table ""PosBarcodeFormats"": " & _
                                            ex.Message, _
                                            ex)

    End Try

  End Function

  ''' <summary>
  ''' Filters with LIKE for string values, as GetDataSetLike does, and returns a new data set from
  ''' the caller's connection. Any number of rows may match.
  ''' </summary>
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosBarcodeFormats

    Try

      '--Build the SQL SELECT statement.
      Dim strSQL As String
      Dim asCondition As New List(Of String)

      strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        '--Validate the parameter.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' This is the same per-parameter operator choice as in GetDataSetLike, so wildcards work
        ' only for String values.
        If TypeOf spParam.Value Is String Then
          asCondition.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & _
                          spParam.ParameterName)
        Else
          asCondition.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                          spParam.ParameterName)
        End If
      Next

      If asCondition.Count > 0 Then strSQL &= " WHERE " & Join(asCondition.ToArray, " AND ")

      Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
        Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
          Dim dsDataSet As New clsDsPosBarcodeFormats
          daData.Fill(dsDataSet, "PosBarcodeFormats")
          Return dsDataSet
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosBarcodeFormats.GetRecord: " & _
                                            "Error retrieving data from table ""PosBarcodeFormats"": " & _
                                            ex.Message, _
                                            ex)

    End Try

  End Function

#End Region

#Region "Fill Methods"

  ''' <summary>
  ''' Loads the whole table into the caller's DataSet. It uses a connection it opens and closes
  ''' itself, so it cannot join a transaction the caller holds elsewhere.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

    Try

      '--Build the SQL SELECT statement.
      Dim strSQL As String = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

      '--Use default constructor since transaction not required.
      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

        '--Open the connection.
        cnConnection.Open()

        ' With no transaction argument, the command runs in autocommit mode on the private
        ' connection.
        Using cmdSelect As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdSelect.CommandTimeout = 30
          ' If Fill throws, the Using block still disposes and closes the connection, so the
          ' explicit Close only runs after a successful read.
          Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
            ' Rows are added to the PosBarcodeFormats table in dsDataSet, which is created from
            ' the result schema if absent. When that table has a primary key, incoming rows with
            ' matching keys update the existing ones instead of duplicating them.
            daData.Fill(dsDataSet, "PosBarcodeFormats")
          End Using
        End Using

        '--Close the connection.
        cnConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      ' The same wrapping rule applies here as in the transaction-based methods, with the inner
      ' exception preserved.
      Throw New System.ApplicationException("clsDbPosBarcodeFormats.Fill: " & _
                                            "Error retrieving data from table ""PosBarcodeFormats"": " & _
                                            ex.Message, _
                                            ex)

    End Try

  End Sub

  ''' <summary>
  ''' Loads the whole table, ordered by OrderByTerm(strOrderBy), into the caller's DataSet over a
  ''' private connection. If the target table already holds rows, the new rows are appended after
  ''' them, so the table as a whole is not guaranteed to be in sorted order.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

    Try

      '--Build the SQL SELECT statement.
      Dim strSQL As String = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats] ORDER BY " & OrderByTerm(strOrderBy)

      '--Use default constructor since transaction not required.
      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

        '--Open the connection.
        cnConnection.Open()

        Using cmdSelect As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdSelect.CommandTimeout = 30
          Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
            daData.Fill(dsDataSet, "PosBarcodeFormats")
          End Using
        End Using

        '--Close the connection.
        cnConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosBarcodeFormats.Fill: " & _
                                            "Error retrieving data from table ""PosBarcodeFormats"": " & _
                                            ex.Message, _
                                            ex)

    End Try

  End Sub

  ''' <summary>
  ''' Loads equality-filtered rows into the caller's DataSet. The WHERE clause is built before the
  ''' connection opens, so a parameter name without '@' fails without touching the database.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try

      '--Build the SQL SELECT statement.
      Dim strSQL As String
      Dim asCondition As New List(Of String)

      strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        '--Validate the parameter.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        asCondition.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                        spParam.ParameterName)
      Next

      ' With no parameters, no WHERE is added and the whole table is loaded.
      If asCondition.Count > 0 Then strSQL &= " WHERE " & Join(asCondition.ToArray, " AND ")

      '--Use default constructor since transaction not required.
      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

        '--Open the connection.
        cnConnection.Open()

        Using cmdSelect As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdSelect.CommandTimeout = 30
          ' The caller's SqlParameter objects are attached here, and their current values are what
          ' the server compares.
          cmdSelect.Parameters.AddRange(aspParams)
          Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
            daData.Fill(dsDataSet, "PosBarcodeFormats")
          End Using
        End Using

        '--Close the connection.
        cnConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosBarcodeFormats.Fill: " & _
                                            "Error retrieving data from table ""PosBarcodeFormats"": " & _
                                            ex.Message, _
                                            ex)

    End Try

  End Sub

  ''' <summary>
  ''' Combines the equality filter with the ORDER BY term and loads the result over a private
  ''' connection into the caller's DataSet.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try

      '--Build the SQL SELECT statement.
      Dim strSQL As String
      Dim asCondition As New List(Of String)

      strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        '--Validate the parameter.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        asCondition.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                        spParam.ParameterName)
      Next

      If asCondition.Count > 0 Then strSQL &= " WHERE " & Join(asCondition.ToArray, " AND ")
      ' The sort text comes after the WHERE clause, or after the bare SELECT when the ParamArray
      ' is empty.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      '--Use default constructor since transaction not required.
      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

        '--Open the connection.
        cnConnection.Open()

        Using cmdSelect As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdSelect.CommandTimeout = 30
          cmdSelect.Parameters.AddRange(aspParams)
          Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
            daData.Fill(dsDataSet, "PosBarcodeFormats")
          End Using
        End Using

        '--Close the connection.
        cnConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosBarcodeFormats.Fill: " & _
                                            "Error retrieving data from table ""PosBarcodeFormats"": " & _
                                            ex.Message, _
                                            ex)

    End Try
  End Sub

  ''' <summary>
  ''' Loads rows into the caller's DataSet, using LIKE for String values and '=' for everything
  ''' else, over a connection it opens itself.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try

      '--Build the SQL SELECT statement.
      Dim strSQL As String
      Dim asCondition As New List(Of String)

      strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        '--Validate the parameter.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' A Nothing or DBNull value takes the '=' branch here as well.
        If TypeOf spParam.Value Is String Then
          asCondition.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & _
                          spParam.ParameterName)
        Else
          asCondition.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                          spParam.ParameterName)
        End If
      Next

      If asCondition.Count > 0 Then strSQL &= " WHERE " & Join(asCondition.ToArray, " AND ")

      '--Use default constructor since transaction not required.
      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

        '--Open the connection.
        cnConnection.Open()

        Using cmdSelect As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdSelect.CommandTimeout = 30
          cmdSelect.Parameters.AddRange(aspParams)
          Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
            daData.Fill(dsDataSet, "PosBarcodeFormats")
          End Using
        End Using

        '--Close the connection.
        cnConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosBarcodeFormats.Fill: " & _
                                            "Error retrieving data from table ""PosBarcodeFormats"": " & _
                                            ex.Message, _
                                            ex)

    End Try

  End Sub

  ''' <summary>
  ''' Loads rows filtered as in FillLike and ordered by OrderByTerm(strOrderBy), opening and closing
  ''' its own connection.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

    Try

      '--Build the SQL SELECT statement.
      Dim strSQL As String
      Dim asCondition As New List(Of String)

      strSQL = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        '--Validate the parameter.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          asCondition.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & _
                          spParam.ParameterName)
        Else
          asCondition.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                          spParam.ParameterName)
        End If
      Next

      If asCondition.Count > 0 Then strSQL &= " WHERE " & Join(asCondition.ToArray, " AND ")
      ' The term is appended after the conditions are finished, so ORDER BY is always the last
      ' clause.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      '--Use default constructor since transaction not required.
      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

        '--Open the connection.
        cnConnection.Open()

        Using cmdSelect As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdSelect.CommandTimeout = 30
          cmdSelect.Parameters.AddRange(aspParams)
          Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
            daData.Fill(dsDataSet, "PosBarcodeFormats")
          End Using
        End Using

        '--Close the connection.
        cnConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosBarcodeFormats.Fill: " & _
                                            "Error retrieving data from table ""PosBarcodeFormats"": " & _
                                            ex.Message, _
                                            ex)

    End Try

  End Sub

  ''' <summary>
  ''' Loads the rows with the given ID into the caller's DataSet. Calling it again with other IDs on
  ''' the same DataSet gathers their rows in the one PosBarcodeFormats table.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intID As Integer)

    Try

      '--Build the SQL SELECT statement.
      Dim strSQL As String = "SELECT [ID], [PrefixMatch], [DataFormat] FROM [PosBarcodeFormats] WHERE [ID] = @ID"

      '--Use default constructor since transaction not required.
      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

        '--Open the connection.
        cnConnection.Open()

        Using cmdSelect As New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdSelect.CommandTimeout = 30
          ' The Integer is bound as an int parameter, so the query text stays fixed.
          cmdSelect.Parameters.AddWithValue("@ID", intID)

          Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
            ' An unknown ID adds no rows and raises no error, so the caller must inspect the table
            ' to tell whether anything was found.
            daData.Fill(dsDataSet, "PosBarcodeFormats")
          End Using
        End Using

        '--Close the connection.
        cnConnection.Close()

      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException("clsDbPosBarcodeFormats.Fill: " & _
                                            "Error retrieving data from table ""PosBarcodeFormats"": " & _
                                            ex.Message, _
                                            ex)

    End Try

  End Sub

#End Region

End Class
