' Reads rows of the PosReceiptOptions table from SQL Server and returns them either as a whole
' typed dataset or as a single typed row. Each method builds a SELECT of the same four columns.
' Some narrow it with a WHERE clause, built either from caller parameters or from the receipt name
' and option name. Some add an ORDER BY whose text must first pass CheckOrderBy. The dataset
' methods open and dispose their own connection on each call, while the GetDataRow methods run on
' a connection the caller supplies; any failure other than a thread abort comes back as an
' ApplicationException holding the original error as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosReceiptOptions

#Region " Public Methods "

   ''' <summary>
   ''' Returns every row of the table, ordered by strOrderBy. The sort text is joined into the SQL
   ''' string itself, which is why it goes through CheckOrderBy first. An invalid or Nothing sort
   ''' throws there, and that exception is caught below and rewrapped like any database error.
   ''' </summary>
   Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPosReceiptOptions
      Try
         ' The fixed column list means the typed dataset always receives these four columns in
         ' this order.
         Dim strSQL As String = "" _
            & "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions] ORDER BY " & CheckOrderBy(strOrderBy)
         ' The connection lives only for this call. The Using blocks dispose the adapter, command
         ' and connection when the Return leaves them, so the returned dataset holds no link to
         ' the database.
         Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
               ' 30 seconds matches the SqlCommand default; every method in this class sets it
               ' explicitly.
               scCommand.CommandTimeout = 30
               Using sdaAdapter As New SqlDataAdapter(scCommand)
                  Dim dsDataSet As New clsDsPosReceiptOptions
                  ' Fills the table named PosReceiptOptions inside the typed dataset, so callers
                  ' read the results through that table name.
                  sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")
                  Return dsDataSet
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch exError As Threading.ThreadAbortException
         Throw
      Catch exError As Exception
         ' All other errors are wrapped with the table name and the original message, and the
         ' original is kept as InnerException. That includes the validation exceptions thrown
         ' inside this Try.
         Throw New ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " & exError.Message, exError)
      End Try
   End Function

#Region " GetDataSet Overloads "

   Friend Shared Overloads Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosReceiptOptions
      Try
         Dim strSQL As String = "" _
            & "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"
         Dim lstSort As New List(Of String)
         For Each spParam As SqlParameter In aspParams
            ' The '@' check is what lets one name serve both as column and as placeholder. A name
            ' without it throws before any connection is opened.
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' Trim removes '@' from both ends of the name, not only the first character. The
            ' remaining name goes into the SQL text as given, so it must be an existing column of
            ' the table or the query fails.
            lstSort.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
         Next
         ' WHERE is added only when there is at least one condition; an empty parameter array
         ' reads the whole table.
         If lstSort.Count > 0 Then
            ' For example, parameters @ReceiptName and @ReceiptOptionName give WHERE [ReceiptName]
            ' = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName.
            strSQL &= " WHERE " & Join(lstSort.ToArray(), " AND ")
         End If
         Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
               scCommand.CommandTimeout = 30
               ' The caller's own SqlParameter objects are attached to this command and supply the
               ' values for the placeholders built above.
               scCommand.Parameters.AddRange(aspParams)
               Using sdaAdapter As New SqlDataAdapter(scCommand)
                  Dim dsDataSet As New clsDsPosReceiptOptions
                  sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")
                  Return dsDataSet
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch exError As Threading.ThreadAbortException
         Throw
      Catch exError As Exception
         Throw New ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " & exError.Message, exError)
      End Try
   End Function

   ''' <summary>
   ''' Filters exactly as the ParamArray GetDataSet does, then adds an ORDER BY. The sort string
   ''' comes first because a ParamArray must be the last parameter. CheckOrderBy runs only after the
   ''' WHERE is built, so a bad parameter name is reported before a bad sort.
   ''' </summary>
   Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosReceiptOptions
      Try
         Dim strSQL As String = "" _
            & "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"
         Dim lstSort As New List(Of String)
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            lstSort.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
         Next
         If lstSort.Count > 0 Then
            strSQL &= " WHERE " & Join(lstSort.ToArray(), " AND ")
         End If
         ' ORDER BY is appended after the WHERE clause, as SQL syntax requires.
         strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
         Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
               scCommand.CommandTimeout = 30
               scCommand.Parameters.AddRange(aspParams)
               Using sdaAdapter As New SqlDataAdapter(scCommand)
                  Dim dsDataSet As New clsDsPosReceiptOptions
                  sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")
                  Return dsDataSet
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch exError As Threading.ThreadAbortException
         Throw
      Catch exError As Exception
         Throw New ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " & exError.Message, exError)
      End Try
   End Function

   ''' <summary>
   ''' Works like the ParamArray GetDataSet, except that string-valued parameters are compared with
   ''' LIKE. Any wildcards come from the caller's value; for example, "Main%" matches ReceiptName
   ''' values that start with Main.
   ''' </summary>
   Friend Shared Overloads Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosReceiptOptions
      Try
         Dim strSQL As String = "" _
            & "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"
         Dim lstSort As New List(Of String)
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' The runtime type of Value decides the operator. Numbers, DBNull and Nothing are not
            ' String, so they get '=' instead of LIKE.
            If TypeOf spParam.Value Is String Then
               lstSort.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
               lstSort.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
         Next
         If lstSort.Count > 0 Then
            strSQL &= " WHERE " & Join(lstSort.ToArray(), " AND ")
         End If
         Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
               scCommand.CommandTimeout = 30
               scCommand.Parameters.AddRange(aspParams)
               Using sdaAdapter As New SqlDataAdapter(scCommand)
                  Dim dsDataSet As New clsDsPosReceiptOptions
                  sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")
                  Return dsDataSet
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch exError As Threading.ThreadAbortException
         Throw
      Catch exError As Exception
         Throw New ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " & exError.Message, exError)
      End Try
   End Function

   ''' <summary>
   ''' Combines the LIKE filtering of GetDataSetLike with the validated ORDER BY of GetDataSetSort,
   ''' in that order in the SQL text.
   ''' </summary>
   Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosReceiptOptions
      Try
         Dim strSQL As String = "" _
            & "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"
         Dim lstSort As New List(Of String)
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            If TypeOf spParam.Value Is String Then
               lstSort.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
               lstSort.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
         Next
         If lstSort.Count > 0 Then
            strSQL &= " WHERE " & Join(lstSort.ToArray(), " AND ")
         End If
         strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
         Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
               scCommand.CommandTimeout = 30
               scCommand.Parameters.AddRange(aspParams)
               Using sdaAdapter As New SqlDataAdapter(scCommand)
                  Dim dsDataSet As New clsDsPosReceiptOptions
                  sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")
                  Return dsDataSet
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch exError As Threading.ThreadAbortException
         Throw
      Catch exError As Exception
         Throw New ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " & exError.Message, exError)
      End Try
   End Function

   ''' <summary>
   ''' Fetches the rows matching both receipt name and option name by exact equality. The values
   ''' travel as parameters rather than in the SQL text. Because the result is a dataset, no match
   ''' gives an empty table rather than Nothing.
   ''' </summary>
   Friend Shared Overloads Function GetDataSet(ByVal strReceiptName As String, ByVal strReceiptOptionName As String) As clsDsPosReceiptOptions
      Try
         Dim strSQL As String = "" _
            & "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions] " _
            & "WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName"
         Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
               scCommand.CommandTimeout = 30
               ' AddWithValue infers the SQL type from the .NET String, so both values are sent as
               ' nvarchar.
               scCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)
               scCommand.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)
               Using sdaAdapter As New SqlDataAdapter(scCommand)
                  Dim dsDataSet As New clsDsPosReceiptOptions
                  sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")
                  Return dsDataSet
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch exError As Threading.ThreadAbortException
         Throw
      Catch exError As Exception
         Throw New ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " & exError.Message, exError)
      End Try
   End Function

   ''' <summary>
   ''' Does the same two-key lookup as GetDataSet, plus an ORDER BY validated by CheckOrderBy. The
   ''' sort text is checked while the SQL string is being built, before any connection is opened.
   ''' </summary>
   Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal strReceiptName As String, ByVal strReceiptOptionName As String) As clsDsPosReceiptOptions
      Try
         Dim strSQL As String = "" _
            & "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions] " _
            & "WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName " _
            & "ORDER BY " & CheckOrderBy(strOrderBy)
         Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
               scCommand.CommandTimeout = 30
               scCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)
               scCommand.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)
               Using sdaAdapter As New SqlDataAdapter(scCommand)
                  Dim dsDataSet As New clsDsPosReceiptOptions
                  sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")
                  Return dsDataSet
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch exError As Threading.ThreadAbortException
         Throw
      Catch exError As Exception
         Throw New ApplicationException("clsDbPosReceiptOptions.GetDataSet: Error retrieving data from table ""PosReceiptOptions"": " & exError.Message, exError)
      End Try
   End Function

#End Region

#Region " GetRecord Overloads "

   ''' <summary>
   ''' Runs the same query as the two-key GetDataSet and returns a dataset the same way; only the
   ''' error message names GetRecord. A caller wanting a single row object needs GetDataRow instead.
   ''' </summary>
   Friend Shared Overloads Function GetRecord(ByVal strReceiptName As String, ByVal strReceiptOptionName As String) As clsDsPosReceiptOptions
      Try
         Dim strSQL As String = "" _
            & "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions] " _
            & "WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName"
         Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
               scCommand.CommandTimeout = 30
               scCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)
               scCommand.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)
               Using sdaAdapter As New SqlDataAdapter(scCommand)
                  Dim dsDataSet As New clsDsPosReceiptOptions
                  sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")
                  Return dsDataSet
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch exError As Threading.ThreadAbortException
         Throw
      Catch exError As Exception
         Throw New ApplicationException("clsDbPosReceiptOptions.GetRecord: Error retrieving data from table ""PosReceiptOptions"": " & exError.Message, exError)
      End Try
   End Function

   ''' <summary>
   ''' Builds the same equality filter from parameter names as the ParamArray GetDataSet and returns
   ''' all matches as a dataset.
   ''' </summary>
   Friend Shared Overloads Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosReceiptOptions
      Try
         Dim strSQL As String = "" _
            & "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"
         Dim lstSort As New List(Of String)
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            lstSort.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
         Next
         If lstSort.Count > 0 Then
            strSQL &= " WHERE " & Join(lstSort.ToArray(), " AND ")
         End If
         Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
               scCommand.CommandTimeout = 30
               scCommand.Parameters.AddRange(aspParams)
               Using sdaAdapter As New SqlDataAdapter(scCommand)
                  Dim dsDataSet As New clsDsPosReceiptOptions
                  sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")
                  Return dsDataSet
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch exError As Threading.ThreadAbortException
         Throw
      Catch exError As Exception
         Throw New ApplicationException("clsDbPosReceiptOptions.GetRecord: Error retrieving data from table ""PosReceiptOptions"": " & exError.Message, exError)
      End Try
   End Function

   ''' <summary>
   ''' Builds the same filter as GetDataSetLike: LIKE for string values, '=' for everything else.
   ''' </summary>
   Friend Shared Overloads Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosReceiptOptions
      Try
         Dim strSQL As String = "" _
         & "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"
         Dim lstSort As New List(Of String)
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            If TypeOf spParam.Value Is String Then
               lstSort.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
               lstSort.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
         Next
         If lstSort.Count > 0 Then
            strSQL &= " WHERE " & Join(lstSort.ToArray(), " AND ")
         End If
         Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
               scCommand.CommandTimeout = 30
               scCommand.Parameters.AddRange(aspParams)
               Using sdaAdapter As New SqlDataAdapter(scCommand)
                  Dim dsDataSet As New clsDsPosReceiptOptions
                  sdaAdapter.Fill(dsDataSet, "PosReceiptOptions")
                  Return dsDataSet
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch exError As Threading.ThreadAbortException
         Throw
      Catch exError As Exception
         Throw New ApplicationException("clsDbPosReceiptOptions.GetRecord: Error retrieving data from table ""PosReceiptOptions"": " & exError.Message, exError)
      End Try
   End Function

#End Region

   ''' <summary>
   ''' Returns the first row of the unfiltered table as a typed row, or Nothing when the table is
   ''' empty. The query has no ORDER BY, so the SQL does not fix which row comes first.
   ''' </summary>
   Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrPosReceiptOptions
      Try
         Dim strSQL As String = "" _
            & "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"
         ' The caller owns scConnection; it is neither opened nor disposed here.
         ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, and
         ' leaves an open one open, so this also works inside work the caller already has open.
         Using scCommand As New SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 30
            Using sdaAdapter As New SqlDataAdapter(scCommand)
               ' Filling a typed table is what allows the cast of a row to the typed row class
               ' below.
               Using dtDataTable As New clsDtPosReceiptOptions
                  sdaAdapter.Fill(dtDataTable)
                  If dtDataTable.Rows.Count > 0 Then
                     ' Only row 0 is returned; any further rows read by Fill are dropped.
                     Return CType(dtDataTable.Rows(0), clsDrPosReceiptOptions)
                  Else
                     Return Nothing
                  End If
               End Using
            End Using
         End Using
      Catch exError As Threading.ThreadAbortException
         Throw
      Catch exError As Exception
         Throw New ApplicationException("clsDbPosReceiptOptions.GetDataRow: Error retrieving data from table ""PosReceiptOptions"": " & exError.Message, exError)
      End Try
   End Function

   ''' <summary>
   ''' Applies the equality filter from parameter names, as in the ParamArray GetDataSet, on the
   ''' caller's connection. It returns the first match or Nothing; the '@' check throws before the
   ''' command is created.
   ''' </summary>
   Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrPosReceiptOptions
      Try
         Dim strSQL As String = "" _
            & "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"
         Dim lstSort As New List(Of String)
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            lstSort.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
         Next
         If lstSort.Count > 0 Then
            strSQL &= " WHERE " & Join(lstSort.ToArray(), " AND ")
         End If
         Using scCommand As New SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)
            Using sdaAdapter As New SqlDataAdapter(scCommand)
               Using dtDataTable As New clsDtPosReceiptOptions
                  sdaAdapter.Fill(dtDataTable)
                  If dtDataTable.Rows.Count > 0 Then
                     Return CType(dtDataTable.Rows(0), clsDrPosReceiptOptions)
                  Else
                     Return Nothing
                  End If
               End Using
            End Using
         End Using
      Catch exError As Threading.ThreadAbortException
         Throw
      Catch exError As Exception
         Throw New ApplicationException("clsDbPosReceiptOptions.GetDataRow: Error retrieving data from table ""PosReceiptOptions"": " & exError.Message, exError)
      End Try
   End Function

   ''' <summary>
   ''' Applies the LIKE filter for string values, as in GetDataSetLike, on the caller's connection.
   ''' A broad pattern such as "%" returns whichever matching row the server sends first.
   ''' </summary>
   Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrPosReceiptOptions
      Try
         Dim strSQL As String = "" _
            & "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions]"
         Dim lstSort As New List(Of String)
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            If TypeOf spParam.Value Is String Then
               lstSort.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
               lstSort.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
         Next
         If lstSort.Count > 0 Then
            strSQL &= " WHERE " & Join(lstSort.ToArray(), " AND ")
         End If
         Using scCommand As New SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)
            Using sdaAdapter As New SqlDataAdapter(scCommand)
               Using dtDataTable As New clsDtPosReceiptOptions
                  sdaAdapter.Fill(dtDataTable)
                  If dtDataTable.Rows.Count > 0 Then
                     Return CType(dtDataTable.Rows(0), clsDrPosReceiptOptions)
                  Else
                     Return Nothing
                  End If
               End Using
            End Using
         End Using
      Catch exError As Threading.ThreadAbortException
         Throw
      Catch exError As Exception
         Throw New ApplicationException("clsDbPosReceiptOptions.GetDataRow: Error retrieving data from table ""PosReceiptOptions"": " & exError.Message, exError)
      End Try
   End Function

   ''' <summary>
   ''' Looks up one row by receipt name and option name on the caller's connection. It returns the
   ''' first matching row, or Nothing when none matches.
   ''' </summary>
   Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal strReceiptName As String, ByVal strReceiptOptionName As String) As clsDrPosReceiptOptions
      Try
         Dim strSQL As String = "" _
            & "SELECT [ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue] FROM [PosReceiptOptions] " _
            & "WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName"
         Using scCommand As New SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)
            scCommand.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)
            Using sdaAdapter As New SqlDataAdapter(scCommand)
               Using dtDataTable As New clsDtPosReceiptOptions
                  sdaAdapter.Fill(dtDataTable)
                  If dtDataTable.Rows.Count > 0 Then
                     Return CType(dtDataTable.Rows(0), clsDrPosReceiptOptions)
                  Else
                     Return Nothing
                  End If
               End Using
            End Using
         End Using
      Catch exError As Threading.ThreadAbortException
         Throw
      Catch exError As Exception
         Throw New ApplicationException("clsDbPosReceiptOptions.GetDataRow: Error retrieving data from table ""PosReceiptOptions"": " & exError.Message, exError)
      End Try
   End Function

#End Region

   ''' <summary>
   ''' Accepts only a comma-separated list of this table's four column names and returns the text
   ''' unchanged. Each name may be in square brackets and followed by ASC or DESC, and case and
   ''' surrounding whitespace are ignored. For example, "ReceiptName, [ReceiptOptionSortOrder] desc"
   ''' passes, while "ReceiptName; DELETE" or an empty string throws.
   ''' </summary>
   Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
      ' Matches one column term; the pattern below repeats this term after each comma.
      Const strColumn As String = "\s*\[?(ReceiptName|ReceiptOptionName|ReceiptOptionSortOrder|ReceiptOptionValue)\]?(\s+(ASC|DESC))?\s*"
      ' The Nothing test comes first so the regex never sees Nothing. The ^ and $ anchors force
      ' the whole string to consist of column terms. Without them, any text merely containing a
      ' column name would pass and reach the ORDER BY clause.
      If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^" & strColumn & "(," & strColumn & ")*$", RegexOptions.IgnoreCase) Then
         Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
      Return strOrderBy
   End Function

End Class
