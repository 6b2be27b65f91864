' Loads rows of the Vouchers table into the caller's DataSet, in a table named "Vouchers", always
' selecting the same sixteen columns. The overloads differ only in how the query is filtered,
' sorted and connected. Filters are either a single ID or a list of SqlParameters whose names,
' without the leading '@', become column names in a WHERE clause joined with AND; the Like
' variants compare string values with LIKE and all other values with =. Sort variants append the
' result of OrderByTerm after ORDER BY, and the connection-less overloads open and dispose their
' own connection from modGlobals.Connection. The other overloads run on the caller's connection
' and, where one is given, its transaction, and every failure except a thread abort is rethrown as
' an ApplicationException wrapping the original.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbVouchers
#Region "Fill Dataset Methods"
  ''' <summary>
  ''' Builds a filter from any number of parameters and loads the matching rows on a connection it
  ''' opens itself. Each parameter's name must be a column name prefixed with '@'. With no
  ''' parameters the WHERE clause is left out and the whole table is loaded.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim sbSql As String
      ' Collects one condition per parameter; they are joined with AND once the loop ends.
      Dim aParams As List(Of String) = New List(Of String)
      sbSql = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"
      For Each spParam As SqlParameter In aspParams
        ' This throw happens inside the Try, so the general handler below wraps it again. Callers
        ' therefore receive an ApplicationException whose inner exception carries this message.
        If Not (spParam.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' A String value gets LIKE, so the caller puts any % or _ wildcards in the value itself:
        ' "%late%" for "@Notes" gives "[Notes] LIKE @Notes". A value of Nothing, or any non-string
        ' such as a Boolean for "@Used", fails this test and gets equality.
        If TypeOf spParam.Value Is String Then
          ' Trim with '@' strips that character from both ends of the name, so "@Notes" becomes
          ' "Notes" and is bracketed as the column name.
          aParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          aParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      ' With "@Number" holding a string and "@Issued" holding True, this appends " WHERE [Number]
      ' LIKE @Number AND [Issued] = @Issued".
      If aParams.Count > 0 Then sbSql &= " WHERE " & Join(aParams.ToArray, " AND ")
      ' A new connection is made for each call from the shared connection string, and Using
      ' disposes it even if Fill throws.
      Using conMain As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        conMain.Open()
        Using cmdMain As New SqlCommand(sbSql, conMain)
          ' The timeout is in seconds and bounds how long the SELECT may run.
          cmdMain.CommandTimeout = 30
          ' The same SqlParameter objects that produced the condition text are attached here, so
          ' the placeholder names in the SQL and in the collection always match.
          cmdMain.Parameters.AddRange(aspParams)
          Using adpMain As New SqlDataAdapter(cmdMain)
            ' Fill adds rows to the DataSet table named "Vouchers" and creates that table if it is
            ' absent. Calling again on the same DataSet adds the rows again, unless the table has
            ' a primary key to merge them on.
            adpMain.Fill(dsDataSet, "Vouchers")
          End Using
        End Using
        ' Closes the connection explicitly before the Using ends; if an exception skips this line,
        ' Dispose closes it instead.
        conMain.Close()
      End Using
    Catch exc As ThreadAbortException
      ' Do nothing... the tread is closing
      Throw
    Catch exc As Exception
      ' Every other error, including the missing '@' exception above and connection or SQL
      ' failures, is wrapped with the table name and the original message. The original exception
      ' is kept as the inner exception.
      Throw New ApplicationException("clsDbVouchers.Fill: Error retrieving data from table ""Vouchers"": " & exc.Message, exc)
    End Try
  End Sub

  ''' <summary>
  ''' Uses the same LIKE-or-equality filtering as the first FillLike, then adds an ORDER BY built by
  ''' OrderByTerm from strOrderBy. The ORDER BY is appended even when no parameters are given, so
  ''' the text is then "... FROM [Vouchers] ORDER BY " followed by that term.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim sbSql As String
      Dim aParams As List(Of String) = New List(Of String)
      sbSql = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"
      For Each spParam As SqlParameter In aspParams
        If Not (spParam.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The choice is made for each parameter by its runtime Value type, so one call can mix
        ' LIKE and = conditions.
        If TypeOf spParam.Value Is String Then
          aParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          aParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      ' The WHERE clause must be complete before the sort is appended, because SQL requires ORDER
      ' BY to follow WHERE.
      If aParams.Count > 0 Then sbSql &= " WHERE " & Join(aParams.ToArray, " AND ")
      ' strOrderBy is inserted as SQL text, not as a parameter, so it must be a valid ORDER BY
      ' list such as "[DateIssued] DESC, [Number]".
      sbSql &= " ORDER BY " & OrderByTerm(strOrderBy)
      Using conMain As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        conMain.Open()
        Using cmdMain As New SqlCommand(sbSql, conMain)
          cmdMain.CommandTimeout = 30
          cmdMain.Parameters.AddRange(aspParams)
          Using adpMain As New SqlDataAdapter(cmdMain)
            ' Rows are added to the DataTable in the order the sorted query returns them.
            adpMain.Fill(dsDataSet, "Vouchers")
          End Using
        End Using
        conMain.Close()
      End Using
    Catch exc As ThreadAbortException
      ' Do nothing... the tread is closing
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsDbVouchers.Fill: Error retrieving data from table ""Vouchers"": " & exc.Message, exc)
    End Try
  End Sub

  ''' <summary>
  ''' Loads the rows whose ID equals intID, on a connection it opens itself. The value is bound as a
  ''' parameter rather than concatenated into the text.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intID As Integer)
    Try
      Dim sbSql As String
      sbSql = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers] WHERE [ID] = @ID"
      Using conMain As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        conMain.Open()
        Using cmdMain As New SqlCommand(sbSql, conMain)
          cmdMain.CommandTimeout = 30
          ' AddWithValue infers the SQL type from the Integer argument, so @ID is sent as an int.
          cmdMain.Parameters.AddWithValue("@ID", intID)
          Using adpMain As New SqlDataAdapter(cmdMain)
            adpMain.Fill(dsDataSet, "Vouchers")
          End Using
        End Using
        conMain.Close()
      End Using
    Catch exc As ThreadAbortException
      ' Do nothing... the tread is closing
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsDbVouchers.Fill: Error retrieving data from table ""Vouchers"": " & exc.Message, exc)
    End Try
  End Sub

  ''' <summary>
  ''' Filters by ID and sorts, with the whole SQL string built before the connection exists.
  ''' OrderByTerm therefore runs before any database round trip, and anything it throws is wrapped
  ''' by the handler below.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intID As Integer)
    Try
      Dim sbSql As String
      sbSql = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers] WHERE [ID] = @ID ORDER BY " & OrderByTerm(strOrderBy)
      Using conMain As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        conMain.Open()
        Using cmdMain As New SqlCommand(sbSql, conMain)
          cmdMain.CommandTimeout = 30
          cmdMain.Parameters.AddWithValue("@ID", intID)
          Using adpMain As New SqlDataAdapter(cmdMain)
            adpMain.Fill(dsDataSet, "Vouchers")
          End Using
        End Using
        conMain.Close()
      End Using
    Catch exc As ThreadAbortException
      ' Do nothing... the tread is closing
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsDbVouchers.Fill: Error retrieving data from table ""Vouchers"": " & exc.Message, exc)
    End Try
  End Sub

  ''' <summary>
  ''' Loads the whole table on the caller's connection, which this method neither opens nor
  ''' disposes. SqlDataAdapter.Fill opens a closed connection for the call and closes it again
  ''' afterwards, but leaves an already open one open.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
    Try
      Dim sbSql As String
      sbSql = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"
      ' Only the command and the adapter are disposed here; the connection stays with the caller.
      Using cmdMain As New SqlCommand(sbSql, scConnection)
        cmdMain.CommandTimeout = 30
        Using adpMain As New SqlDataAdapter(cmdMain)
          adpMain.Fill(dsDataSet, "Vouchers")
        End Using
      End Using
    Catch exc As ThreadAbortException
      ' Do nothing... the tread is closing
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsDbVouchers.Fill: Error retrieving data from table ""Vouchers"": " & exc.Message, exc)
    End Try
  End Sub

  ''' <summary>
  ''' Loads the whole table, sorted by the OrderByTerm result, with no filter, on the caller's
  ''' connection.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
    Try
      Dim sbSql As String
      sbSql = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers] ORDER BY " & OrderByTerm(strOrderBy)
      Using cmdMain As New SqlCommand(sbSql, scConnection)
        cmdMain.CommandTimeout = 30
        Using adpMain As New SqlDataAdapter(cmdMain)
          adpMain.Fill(dsDataSet, "Vouchers")
        End Using
      End Using
    Catch exc As ThreadAbortException
      ' Do nothing... the tread is closing
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsDbVouchers.Fill: Error retrieving data from table ""Vouchers"": " & exc.Message, exc)
    End Try
  End Sub

  ''' <summary>
  ''' Unlike FillLike, every parameter here becomes an equality test. String values must therefore
  ''' match exactly, and a % in a value is compared as a literal character.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim sbSql As String
      Dim aParams As List(Of String) = New List(Of String)
      sbSql = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"
      For Each spParam As SqlParameter In aspParams
        If Not (spParam.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' For example, "@SaleID" with value 42 yields "[SaleID] = @SaleID".
        aParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      ' With an empty parameter array the query has no WHERE and returns every row.
      If aParams.Count > 0 Then sbSql &= " WHERE " & Join(aParams.ToArray, " AND ")
      Using cmdMain As New SqlCommand(sbSql, scConnection)
        cmdMain.CommandTimeout = 30
        cmdMain.Parameters.AddRange(aspParams)
        Using adpMain As New SqlDataAdapter(cmdMain)
          adpMain.Fill(dsDataSet, "Vouchers")
        End Using
      End Using
    Catch exc As ThreadAbortException
      ' Do nothing... the tread is closing
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsDbVouchers.Fill: Error retrieving data from table ""Vouchers"": " & exc.Message, exc)
    End Try
  End Sub

  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim sbSql As String
      Dim aParams As List(Of String) = New List(Of String)
      sbSql = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"
      For Each spParam As SqlParameter In aspParams
        If Not (spParam.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        aParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      If aParams.Count > 0 Then sbSql &= " WHERE " & Join(aParams.ToArray, " AND ")
      ' Appended after the WHERE clause, so the filter and the sort combine into one statement.
      sbSql &= " ORDER BY " & OrderByTerm(strOrderBy)
      Using cmdMain As New SqlCommand(sbSql, scConnection)
        cmdMain.CommandTimeout = 30
        cmdMain.Parameters.AddRange(aspParams)
        Using adpMain As New SqlDataAdapter(cmdMain)
          adpMain.Fill(dsDataSet, "Vouchers")
        End Using
      End Using
    Catch exc As ThreadAbortException
      ' Do nothing... the tread is closing
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsDbVouchers.Fill: Error retrieving data from table ""Vouchers"": " & exc.Message, exc)
    End Try
  End Sub

  ''' <summary>
  ''' Makes the same LIKE-or-equality choice as the first FillLike but runs on the caller's
  ''' connection. This lets it share a connection already opened for other work in the same sequence
  ''' of calls.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim sbSql As String
      Dim aParams As List(Of String) = New List(Of String)
      sbSql = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"
      For Each spParam As SqlParameter In aspParams
        If Not (spParam.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Only a value that is actually a String gets LIKE. A number passed as text, such as "42",
        ' is therefore compared with LIKE rather than =.
        If TypeOf spParam.Value Is String Then
          aParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          aParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      If aParams.Count > 0 Then sbSql &= " WHERE " & Join(aParams.ToArray, " AND ")
      Using cmdMain As New SqlCommand(sbSql, scConnection)
        cmdMain.CommandTimeout = 30
        cmdMain.Parameters.AddRange(aspParams)
        Using adpMain As New SqlDataAdapter(cmdMain)
          adpMain.Fill(dsDataSet, "Vouchers")
        End Using
      End Using
    Catch exc As ThreadAbortException
      ' Do nothing... the tread is closing
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsDbVouchers.Fill: Error retrieving data from table ""Vouchers"": " & exc.Message, exc)
    End Try
  End Sub

  ''' <summary>
  ''' Combines the LIKE-or-equality filtering with a sort, on the caller's connection.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim sbSql As String
      Dim aParams As List(Of String) = New List(Of String)
      sbSql = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"
      For Each spParam As SqlParameter In aspParams
        If Not (spParam.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          aParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          aParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      If aParams.Count > 0 Then sbSql &= " WHERE " & Join(aParams.ToArray, " AND ")
      ' With no parameters this still appends ORDER BY, returning the whole table sorted.
      sbSql &= " ORDER BY " & OrderByTerm(strOrderBy)
      Using cmdMain As New SqlCommand(sbSql, scConnection)
        cmdMain.CommandTimeout = 30
        cmdMain.Parameters.AddRange(aspParams)
        Using adpMain As New SqlDataAdapter(cmdMain)
          adpMain.Fill(dsDataSet, "Vouchers")
        End Using
      End Using
    Catch exc As ThreadAbortException
      ' Do nothing... the tread is closing
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsDbVouchers.Fill: Error retrieving data from table ""Vouchers"": " & exc.Message, exc)
    End Try
  End Sub

  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intID As Integer)
    Try
      Dim sbSql As String
      sbSql = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers] WHERE [ID] = @ID"
      Using cmdMain As New SqlCommand(sbSql, scConnection)
        cmdMain.CommandTimeout = 30
        cmdMain.Parameters.AddWithValue("@ID", intID)
        Using adpMain As New SqlDataAdapter(cmdMain)
          adpMain.Fill(dsDataSet, "Vouchers")
        End Using
      End Using
    Catch exc As ThreadAbortException
      ' Do nothing... the tread is closing
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsDbVouchers.Fill: Error retrieving data from table ""Vouchers"": " & exc.Message, exc)
    End Try
  End Sub

  ''' <summary>
  ''' Filters by ID and sorts on the caller's connection, with the sort term placed after the fixed
  ''' WHERE clause in one string.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intID As Integer)
    Try
      Dim sbSql As String
      sbSql = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers] WHERE [ID] = @ID ORDER BY " & OrderByTerm(strOrderBy)
      Using cmdMain As New SqlCommand(sbSql, scConnection)
        cmdMain.CommandTimeout = 30
        cmdMain.Parameters.AddWithValue("@ID", intID)
        Using adpMain As New SqlDataAdapter(cmdMain)
          adpMain.Fill(dsDataSet, "Vouchers")
        End Using
      End Using
    Catch exc As ThreadAbortException
      ' Do nothing... the tread is closing
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsDbVouchers.Fill: Error retrieving data from table ""Vouchers"": " & exc.Message, exc)
    End Try
  End Sub

  ''' <summary>
  ''' Loads the whole table through the caller's connection inside the caller's transaction.
  ''' SqlClient refuses to run a command on a connection that has a pending local transaction unless
  ''' the command is enlisted in it, which is why the three-argument constructor is used.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
    Try
      Dim sbSql As String
      sbSql = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"
      ' Passing the transaction also lets the SELECT see rows that the same transaction has
      ' written but not yet committed.
      Using cmdMain As New SqlCommand(sbSql, scConnection, stTransaction)
        cmdMain.CommandTimeout = 30
        Using adpMain As New SqlDataAdapter(cmdMain)
          adpMain.Fill(dsDataSet, "Vouchers")
        End Using
      End Using
    Catch exc As ThreadAbortException
      ' Do nothing... the tread is closing
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsDbVouchers.Fill: Error retrieving data from table ""Vouchers"": " & exc.Message, exc)
    End Try
  End Sub

  ''' <summary>
  ''' Sorted whole-table load within the caller's transaction; ORDER BY follows FROM directly
  ''' because there is no filter.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
    Try
      Dim sbSql As String
      sbSql = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers] ORDER BY " & OrderByTerm(strOrderBy)
      Using cmdMain As New SqlCommand(sbSql, scConnection, stTransaction)
        cmdMain.CommandTimeout = 30
        Using adpMain As New SqlDataAdapter(cmdMain)
          adpMain.Fill(dsDataSet, "Vouchers")
        End Using
      End Using
    Catch exc As ThreadAbortException
      ' Do nothing... the tread is closing
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsDbVouchers.Fill: Error retrieving data from table ""Vouchers"": " & exc.Message, exc)
    End Try
  End Sub

  ''' <summary>
  ''' Uses the equality-only filter, like the other non-Like parameter overloads, with the command
  ''' enlisted in the caller's transaction.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim sbSql As String
      Dim aParams As List(Of String) = New List(Of String)
      sbSql = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"
      For Each spParam As SqlParameter In aspParams
        If Not (spParam.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Strings are compared with = here as well, so wildcards are not expanded even inside a
        ' transaction.
        aParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      If aParams.Count > 0 Then sbSql &= " WHERE " & Join(aParams.ToArray, " AND ")
      ' Parameters are attached after the command is enlisted; the order of these two steps does
      ' not affect the SQL text.
      Using cmdMain As New SqlCommand(sbSql, scConnection, stTransaction)
        cmdMain.CommandTimeout = 30
        cmdMain.Parameters.AddRange(aspParams)
        Using adpMain As New SqlDataAdapter(cmdMain)
          adpMain.Fill(dsDataSet, "Vouchers")
        End Using
      End Using
    Catch exc As ThreadAbortException
      ' Do nothing... the tread is closing
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsDbVouchers.Fill: Error retrieving data from table ""Vouchers"": " & exc.Message, exc)
    End Try
  End Sub

  ''' <summary>
  ''' Combines the equality filter, the sort and the transaction, which makes it the most specific
  ''' overload. With no parameters it still returns every row, sorted.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim sbSql As String
      Dim aParams As List(Of String) = New List(Of String)
      sbSql = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy], [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes] FROM [Vouchers]"
      For Each spParam As SqlParameter In aspParams
        If Not (spParam.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        aParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      If aParams.Count > 0 Then sbSql &= " WHERE " & Join(aParams.ToArray, " AND ")
      ' The sort term comes last, after the optional WHERE clause, following the same layout as
      ' the other sorted overloads.
      sbSql &= " ORDER BY " & OrderByTerm(strOrderBy)
      Using cmdMain As New SqlCommand(sbSql, scConnection, stTransaction)
        cmdMain.CommandTimeout = 30
        cmdMain.Parameters.AddRange(aspParams)
        Using adpMain As New SqlDataAdapter(cmdMain)
          adpMain.Fill(dsDataSet, "Vouchers")
        End Using
      End Using
    Catch exc As ThreadAbortException
      ' Do nothing... the tread is closing
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsDbVouchers.Fill: Error retrieving data from table ""Vouchers"": " & exc.Message, exc)
    End Try
  End Sub

#End Region
End Class
