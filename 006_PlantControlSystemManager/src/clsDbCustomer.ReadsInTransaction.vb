' Reads rows of the Customer table over a connection and transaction that the caller supplies, and
' returns one typed row, a typed table or a typed data set. Every method selects the same sixteen
' columns. It then narrows them either by the customer ID or by a WHERE clause built from the
' caller's SqlParameter objects. The Sort overloads check the sort text against
' SortListOrBlankPattern and then append an ORDER BY built by OrderByTerm. Each command runs
' through a SqlDataAdapter with a 30-second timeout. Any failure other than a thread abort comes
' back as an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbCustomer

#Region " Generated Code "

#Region " GetDataRow "

 ' Retrieve a single clsDbCustomer.clsDrCustomer from the database
 ' using specific parameters.
 Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbCustomer.clsDrCustomer

  ' Anything thrown inside this Try reaches the caller wrapped in an ApplicationException,
  ' including the missing-'@' check below, which itself throws an ApplicationException.
  Try
   ' Build the query with the parameters
   Dim strQuery As String
   ' Holds one condition per parameter, in the order the parameters were passed. The conditions
   ' are joined with AND, so a row must satisfy every one of them.
   Dim sbFields As New System.Collections.Generic.List(Of String)
   strQuery = "SELECT [fldCustomerID], " & _
"[fldCustomerCode], " & _
"[fldCustomerName], " & _
"[fldCustomerAddress], " & _
"[fldCustomerCity], " & _
"[fldCustomerState], " & _
"[fldCustomerPostcode], " & _
"[fldCustomerTel], " & _
"[fldCustomerFax], " & _
"[fldCustomerEmail], " & _
"[fldCustomerWeb], " & _
"[fldCustomerABN], " & _
"[fldCustomerContact1], " & _
"[fldCustomerContact2], " & _
"[fldCustomerActive], " & _
"[fldCustomerPoints]" & _
" FROM [Customer]"

   ' Each parameter name doubles as a column name, so it must be '@' followed by an exact Customer
   ' column. Trim removes '@' from both ends, so '@fldCustomerCode' becomes [fldCustomerCode]. A
   ' name that is not a real column only fails when the server runs the query.
   For Each spParam As SqlParameter In aspParams
    If Not spParam.ParameterName.StartsWith("@") Then
     Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

    Else
     ' String values become LIKE patterns so callers can use SQL wildcards: 'Smi%' for
     ' @fldCustomerName matches every name starting with Smi. Any other value, including Nothing
     ' or DBNull, uses equality, and under the default ANSI_NULLS setting '= NULL' matches no row.
     If TypeOf spParam.Value Is String Then
      sbFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
     Else
      sbFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
     End If
    End If
   Next spParam

   ' With an empty parameter array no WHERE is added, so the query reads the whole table and only
   ' its first row is returned.
   If sbFields.Count > 0 Then
    strQuery = strQuery & " WHERE " & Join(sbFields.ToArray, " AND ")
   End If

   ' The command is enlisted in stTransaction, which must be the pending transaction of
   ' scConnection, or ADO.NET rejects the command when it runs.
   Using scmNew As New SqlCommand(strQuery, scConnection, stTransaction)
    scmNew.CommandTimeout = 30
    ' The same parameter objects that the WHERE text names are attached here, so names and values
    ' match by construction. ADO.NET refuses a SqlParameter that already belongs to another
    ' command's collection, so callers should pass new parameter objects on each call.
    scmNew.Parameters.AddRange(aspParams)
    Using sdaNew As New SqlDataAdapter(scmNew)
     Using ds As New clsDbCustomer.clsDtCustomer
      ' Fill opens the connection if it is closed and closes it again afterwards; a connection
      ' that is already open, as it must be while a transaction is active, stays open.
      sdaNew.Fill(ds)

      ' No ORDER BY is sent, so when several rows match, the server decides which one comes first
      ' and is returned.
      If (ds.Rows.Count > 0) Then
       Return CType(ds.Rows(0), clsDbCustomer.clsDrCustomer)
      Else
       ' No match gives Nothing rather than an exception, so callers must test the result before
       ' using it.
       Return Nothing
      End If

     End Using
    End Using
   End Using

  Catch exc As System.Threading.ThreadAbortException
   ' A thread abort is rethrown as it is, so it is never turned into an ApplicationException.
   Throw

  Catch exc As System.Exception
   ' Every other failure, from SQL errors to the parameter-name check, is wrapped with the table
   ' name and the original message, and the inner exception keeps the full detail. The text says
   ' GetDataRow for both row methods.
   Throw New System.ApplicationException("clsDbCustomer.GetDataRow: Error retrieving data from table ""Customer"": " & exc.Message, exc)

  End Try

 End Function

 ' Retrieve a single clsDbCustomer.clsDrCustomer from the database
 ' using primary key fields.
 Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
  ByVal lngfldCustomerID As Long) As clsDbCustomer.clsDrCustomer

  Try
   ' The key travels as the @fldCustomerID parameter and is never written into the SQL text.
   Dim strQuery As String = "SELECT [fldCustomerID], " & _
"[fldCustomerCode], " & _
"[fldCustomerName], " & _
"[fldCustomerAddress], " & _
"[fldCustomerCity], " & _
"[fldCustomerState], " & _
"[fldCustomerPostcode], " & _
"[fldCustomerTel], " & _
"[fldCustomerFax], " & _
"[fldCustomerEmail], " & _
"[fldCustomerWeb], " & _
"[fldCustomerABN], " & _
"[fldCustomerContact1], " & _
"[fldCustomerContact2], " & _
"[fldCustomerActive], " & _
"[fldCustomerPoints]" & _
" FROM [Customer]" & _
 " WHERE [fldCustomerID] = @fldCustomerID"

   Using scmNew As New SqlCommand(strQuery, scConnection, stTransaction)
    scmNew.CommandTimeout = 30
    ' AddWithValue takes the SQL type from the Long argument, so the key is sent as a bigint.
    scmNew.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)
    Using sdaNew As New SqlDataAdapter(scmNew)
     Using ds As New clsDbCustomer.clsDtCustomer
      sdaNew.Fill(ds)

      ' When no customer has this ID the table stays empty and Nothing is returned instead of a
      ' row.
      If (ds.Rows.Count > 0) Then
       Return CType(ds.Rows(0), clsDbCustomer.clsDrCustomer)
      Else
       Return Nothing
      End If

     End Using
    End Using
   End Using

  Catch exc As System.Threading.ThreadAbortException
   Throw

  Catch exc As System.Exception
   Throw New System.ApplicationException("clsDbCustomer.GetDataRow: Error retrieving data from table ""Customer"": " & exc.Message, exc)

  End Try

 End Function

#End Region

#Region " GetDataTable "

 ' Retrieve a strongly typed clsDbCustomer.clsDtCustomer from the database.
 Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbCustomer.clsDtCustomer

  Try
   Dim strQuery As String = "SELECT [fldCustomerID], " & _
"[fldCustomerCode], " & _
"[fldCustomerName], " & _
"[fldCustomerAddress], " & _
"[fldCustomerCity], " & _
"[fldCustomerState], " & _
"[fldCustomerPostcode], " & _
"[fldCustomerTel], " & _
"[fldCustomerFax], " & _
"[fldCustomerEmail], " & _
"[fldCustomerWeb], " & _
"[fldCustomerABN], " & _
"[fldCustomerContact1], " & _
"[fldCustomerContact2], " & _
"[fldCustomerActive], " & _
"[fldCustomerPoints]" & _
" FROM [Customer]"

   Using scmNew As New SqlCommand(strQuery, scConnection, stTransaction)
    scmNew.CommandTimeout = 30
    Using sdaNew As New SqlDataAdapter(scmNew)
     ' The table is not in a Using block because it is handed to the caller, who owns it from then
     ' on. It holds every Customer row, unfiltered and in no set order.
     Dim ds As New clsDbCustomer.clsDtCustomer

     ' An empty Customer table gives an empty typed table, never Nothing.
     sdaNew.Fill(ds)

     Return ds
    End Using
   End Using

  Catch exc As System.Threading.ThreadAbortException
   Throw

  Catch exc As System.Exception
   Throw New System.ApplicationException("clsDbCustomer.GetDataTable: Error retrieving data from table ""Customer"": " & exc.Message, exc)

  End Try

 End Function

 ' Retrieve a strongly typed clsDbCustomer.clsDtCustomer sorted as specified, from the database.
 Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbCustomer.clsDtCustomer

  Try
   ' The sort text is joined into the SQL rather than sent as a parameter, so only column names,
   ' each with an optional ASC or DESC, may pass. "[fldCustomerName] DESC, fldCustomerCity"
   ' passes, and anything with quotes, semicolons, hyphens or parentheses is rejected.
   If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
    ' This ArgumentException is raised inside the Try, so the caller receives it wrapped in an
    ' ApplicationException.
    Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
   End If

   ' OrderByTerm builds the ORDER BY text from the checked sort string. A Nothing sort skips the
   ' check and goes straight to OrderByTerm.
   Dim strQuery As String = "SELECT [fldCustomerID], " & _
"[fldCustomerCode], " & _
"[fldCustomerName], " & _
"[fldCustomerAddress], " & _
"[fldCustomerCity], " & _
"[fldCustomerState], " & _
"[fldCustomerPostcode], " & _
"[fldCustomerTel], " & _
"[fldCustomerFax], " & _
"[fldCustomerEmail], " & _
"[fldCustomerWeb], " & _
"[fldCustomerABN], " & _
"[fldCustomerContact1], " & _
"[fldCustomerContact2], " & _
"[fldCustomerActive], " & _
"[fldCustomerPoints]" & _
" FROM [Customer]" & _
 " ORDER BY " & OrderByTerm(strOrderBy)

   Using scmNew As New SqlCommand(strQuery, scConnection, stTransaction)
    scmNew.CommandTimeout = 30
    Using sdaNew As New SqlDataAdapter(scmNew)
     Dim ds As New clsDbCustomer.clsDtCustomer

     sdaNew.Fill(ds)

     Return ds
    End Using
   End Using

  Catch exc As System.Threading.ThreadAbortException
   Throw

  Catch exc As System.Exception
   Throw New System.ApplicationException("clsDbCustomer.GetDataTable: Error retrieving data from table ""Customer"": " & exc.Message, exc)

  End Try

 End Function

 ' Retrieve a strongly typed clsDbCustomer.clsDtCustomer from the database
 ' using specific parameters.
 Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
     ParamArray aspParams() As SqlParameter) As clsDbCustomer.clsDtCustomer

  Try
   ' Build the query with the parameters
   Dim strQuery As String
   Dim sbFields As New System.Collections.Generic.List(Of String)
   strQuery = "SELECT [fldCustomerID], " & _
"[fldCustomerCode], " & _
"[fldCustomerName], " & _
"[fldCustomerAddress], " & _
"[fldCustomerCity], " & _
"[fldCustomerState], " & _
"[fldCustomerPostcode], " & _
"[fldCustomerTel], " & _
"[fldCustomerFax], " & _
"[fldCustomerEmail], " & _
"[fldCustomerWeb], " & _
"[fldCustomerABN], " & _
"[fldCustomerContact1], " & _
"[fldCustomerContact2], " & _
"[fldCustomerActive], " & _
"[fldCustomerPoints]" & _
" FROM [Customer]"

   For Each spParam As SqlParameter In aspParams
    If Not spParam.ParameterName.StartsWith("@") Then
     Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

    Else
     ' Unlike the Like methods, every value here is matched with '=', strings included, so '%' or
     ' '_' in a string value is compared as a literal character.
     sbFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
    End If
   Next spParam

   ' An empty parameter array leaves off the WHERE and returns every row.
   If sbFields.Count > 0 Then
    strQuery = strQuery & " WHERE " & Join(sbFields.ToArray, " AND ")
   End If

   Using scmNew As New SqlCommand(strQuery, scConnection, stTransaction)
    scmNew.CommandTimeout = 30
    ' The parameters attached here are the ones named in the WHERE text. Reusing one that is
    ' already in another command's collection raises an error that comes back wrapped.
    scmNew.Parameters.AddRange(aspParams)
    Using sdaNew As New SqlDataAdapter(scmNew)
     ' The caller owns the returned table; it is not disposed here.
     Dim ds As New clsDbCustomer.clsDtCustomer

     sdaNew.Fill(ds)

     Return ds
    End Using
   End Using

  Catch exc As System.Threading.ThreadAbortException
   Throw

  Catch exc As System.Exception
   Throw New System.ApplicationException("clsDbCustomer.GetDataTable: Error retrieving data from table ""Customer"": " & exc.Message, exc)

  End Try

 End Function

 ' Retrieve a strongly typed clsDbCustomer.clsDtCustomer sorted as specified, from the database
 ' using specific parameters.
 Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
     ParamArray aspParams() As SqlParameter) As clsDbCustomer.clsDtCustomer

  Try
   ' Build the query with the parameters
   Dim strQuery As String
   Dim sbFields As New System.Collections.Generic.List(Of String)
   strQuery = "SELECT [fldCustomerID], " & _
"[fldCustomerCode], " & _
"[fldCustomerName], " & _
"[fldCustomerAddress], " & _
"[fldCustomerCity], " & _
"[fldCustomerState], " & _
"[fldCustomerPostcode], " & _
"[fldCustomerTel], " & _
"[fldCustomerFax], " & _
"[fldCustomerEmail], " & _
"[fldCustomerWeb], " & _
"[fldCustomerABN], " & _
"[fldCustomerContact1], " & _
"[fldCustomerContact2], " & _
"[fldCustomerActive], " & _
"[fldCustomerPoints]" & _
" FROM [Customer]"

   For Each spParam As SqlParameter In aspParams
    If Not spParam.ParameterName.StartsWith("@") Then
     Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

    Else
     ' Filtering is equality only, as in GetDataTable with parameters.
     sbFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
    End If
   Next spParam

   If sbFields.Count > 0 Then
    strQuery = strQuery & " WHERE " & Join(sbFields.ToArray, " AND ")
   End If

   ' The sort is checked only after the WHERE clause is built, so a bad parameter name is reported
   ' before a bad sort expression. Both errors come back wrapped in ApplicationException.
   If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
    Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
   End If

   ' SQL requires ORDER BY after WHERE, which is why it is appended last. An empty parameter list
   ' gives the whole table in sorted order.
   strQuery = strQuery & " ORDER BY " & OrderByTerm(strOrderBy)

   Using scmNew As New SqlCommand(strQuery, scConnection, stTransaction)
    scmNew.CommandTimeout = 30
    scmNew.Parameters.AddRange(aspParams)
    Using sdaNew As New SqlDataAdapter(scmNew)
     Dim ds As New clsDbCustomer.clsDtCustomer

     sdaNew.Fill(ds)

     Return ds
    End Using
   End Using

  Catch exc As System.Threading.ThreadAbortException
   Throw

  Catch exc As System.Exception
   Throw New System.ApplicationException("clsDbCustomer.GetDataTable: Error retrieving data from table ""Customer"": " & exc.Message, exc)

  End Try

 End Function

 ' Retrieve a strongly typed clsDbCustomer.clsDtCustomer from the database
 ' using specific parameters.
 Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
     ParamArray aspParams() As SqlParameter) As clsDbCustomer.clsDtCustomer

  Try
   ' Build the query with the parameters
   Dim strQuery As String
   Dim sbFields As New System.Collections.Generic.List(Of String)
   strQuery = "SELECT [fldCustomerID], " & _
"[fldCustomerCode], " & _
"[fldCustomerName], " & _
"[fldCustomerAddress], " & _
"[fldCustomerCity], " & _
"[fldCustomerState], " & _
"[fldCustomerPostcode], " & _
"[fldCustomerTel], " & _
"[fldCustomerFax], " & _
"[fldCustomerEmail], " & _
"[fldCustomerWeb], " & _
"[fldCustomerABN], " & _
"[fldCustomerContact1], " & _
"[fldCustomerContact2], " & _
"[fldCustomerActive], " & _
"[fldCustomerPoints]" & _
" FROM [Customer]"

   For Each spParam As SqlParameter In aspParams
    If Not spParam.ParameterName.StartsWith("@") Then
     Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

    Else
     ' This follows the same rule as GetDataRowLike. For example, @fldCustomerState = 'N%'
     ' together with @fldCustomerActive = True gives "[fldCustomerState] LIKE @fldCustomerState
     ' AND [fldCustomerActive] = @fldCustomerActive".
     If TypeOf spParam.Value Is String Then
      sbFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
     Else
      sbFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
     End If
    End If
   Next spParam

   If sbFields.Count > 0 Then
    ' An empty array returns the whole table.
    strQuery = strQuery & " WHERE " & Join(sbFields.ToArray, " AND ")
   End If

   Using scmNew As New SqlCommand(strQuery, scConnection, stTransaction)
    scmNew.CommandTimeout = 30
    scmNew.Parameters.AddRange(aspParams)
    Using sdaNew As New SqlDataAdapter(scmNew)
     Dim ds As New clsDbCustomer.clsDtCustomer

     sdaNew.Fill(ds)

     ' Unlike GetDataRowLike, every matching row is returned, and an empty table means nothing
     ' matched.
     Return ds
    End Using
   End Using

  Catch exc As System.Threading.ThreadAbortException
   Throw

  Catch exc As System.Exception
   Throw New System.ApplicationException("clsDbCustomer.GetDataTable: Error retrieving data from table ""Customer"": " & exc.Message, exc)

  End Try

 End Function

 ' Retrieve a strongly typed clsDbCustomer.clsDtCustomer sorted as specified, from the database
 ' using specific parameters.
 Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
     ParamArray aspParams() As SqlParameter) As clsDbCustomer.clsDtCustomer

  Try
   ' Build the query with the parameters
   Dim strQuery As String
   Dim sbFields As New System.Collections.Generic.List(Of String)
   strQuery = "SELECT [fldCustomerID], " & _
"[fldCustomerCode], " & _
"[fldCustomerName], " & _
"[fldCustomerAddress], " & _
"[fldCustomerCity], " & _
"[fldCustomerState], " & _
"[fldCustomerPostcode], " & _
"[fldCustomerTel], " & _
"[fldCustomerFax], " & _
"[fldCustomerEmail], " & _
"[fldCustomerWeb], " & _
"[fldCustomerABN], " & _
"[fldCustomerContact1], " & _
"[fldCustomerContact2], " & _
"[fldCustomerActive], " & _
"[fldCustomerPoints]" & _
" FROM [Customer]"

   For Each spParam As SqlParameter In aspParams
    If Not spParam.ParameterName.StartsWith("@") Then
     Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

    Else
     ' String values become LIKE patterns and all other values use '='. A string without wildcards
     ' behaves much like equality, apart from LIKE's own handling of trailing spaces.
     If TypeOf spParam.Value Is String Then
      sbFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
     Else
      sbFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
     End If
    End If
   Next spParam

   If sbFields.Count > 0 Then
    strQuery = strQuery & " WHERE " & Join(sbFields.ToArray, " AND ")
   End If

   ' The sort check runs after the WHERE clause is built, as in GetDataTableSort with parameters.
   If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
    Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
   End If

   ' Adding the ORDER BY fixes the row sequence, which GetDataTableLike leaves up to the server.
   strQuery = strQuery & " ORDER BY " & OrderByTerm(strOrderBy)

   Using scmNew As New SqlCommand(strQuery, scConnection, stTransaction)
    scmNew.CommandTimeout = 30
    scmNew.Parameters.AddRange(aspParams)
    Using sdaNew As New SqlDataAdapter(scmNew)
     Dim ds As New clsDbCustomer.clsDtCustomer

     sdaNew.Fill(ds)

     Return ds
    End Using
   End Using

  Catch exc As System.Threading.ThreadAbortException
   Throw

  Catch exc As System.Exception
   Throw New System.ApplicationException("clsDbCustomer.GetDataTable: Error retrieving data from table ""Customer"": " & exc.Message, exc)

  End Try

 End Function

 ' Retrieve a strongly typed clsDbCustomer.clsDtCustomer from the database
 ' using primary key fields.
 Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
  ByVal lngfldCustomerID As Long) As clsDbCustomer.clsDtCustomer

  Try
   Dim strQuery As String = "SELECT [fldCustomerID], " & _
"[fldCustomerCode], " & _
"[fldCustomerName], " & _
"[fldCustomerAddress], " & _
"[fldCustomerCity], " & _
"[fldCustomerState], " & _
"[fldCustomerPostcode], " & _
"[fldCustomerTel], " & _
"[fldCustomerFax], " & _
"[fldCustomerEmail], " & _
"[fldCustomerWeb], " & _
"[fldCustomerABN], " & _
"[fldCustomerContact1], " & _
"[fldCustomerContact2], " & _
"[fldCustomerActive], " & _
"[fldCustomerPoints]" & _
" FROM [Customer]" & _
 " WHERE [fldCustomerID] = @fldCustomerID"

   Using scmNew As New SqlCommand(strQuery, scConnection, stTransaction)
    scmNew.CommandTimeout = 30
    ' The key is sent as a bigint parameter, as in GetDataRow.
    scmNew.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)
    Using sdaNew As New SqlDataAdapter(scmNew)
     Dim dt As New clsDbCustomer.clsDtCustomer

     ' This returns a table instead of a row, so an ID that is not found gives an empty table
     ' where GetDataRow would return Nothing.
     sdaNew.Fill(dt)

     Return dt
    End Using
   End Using

  Catch exc As System.Threading.ThreadAbortException
   Throw

  Catch exc As System.Exception
   Throw New System.ApplicationException("clsDbCustomer.GetDataTable: Error retrieving data from table ""Customer"": " & exc.Message, exc)

  End Try

 End Function

 ' Retrieve a strongly typed clsDbCustomer.clsDtCustomer sorted as specified, from the database
 ' using primary key fields.
 Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
  ByVal lngfldCustomerID As Long) As clsDbCustomer.clsDtCustomer

  Try
   ' The check must run before the query string is built, because OrderByTerm is called while that
   ' string is being assembled.
   If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
    Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
   End If

   Dim strQuery As String = "SELECT [fldCustomerID], " & _
"[fldCustomerCode], " & _
"[fldCustomerName], " & _
"[fldCustomerAddress], " & _
"[fldCustomerCity], " & _
"[fldCustomerState], " & _
"[fldCustomerPostcode], " & _
"[fldCustomerTel], " & _
"[fldCustomerFax], " & _
"[fldCustomerEmail], " & _
"[fldCustomerWeb], " & _
"[fldCustomerABN], " & _
"[fldCustomerContact1], " & _
"[fldCustomerContact2], " & _
"[fldCustomerActive], " & _
"[fldCustomerPoints]" & _
" FROM [Customer]" & _
 " WHERE [fldCustomerID] = @fldCustomerID" & _
 " ORDER BY " & OrderByTerm(strOrderBy)

   ' The ORDER BY applies only to the rows that share this ID.
   Using scmNew As New SqlCommand(strQuery, scConnection, stTransaction)
    scmNew.CommandTimeout = 30
    scmNew.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)
    Using sdaNew As New SqlDataAdapter(scmNew)
     Dim dt As New clsDbCustomer.clsDtCustomer

     sdaNew.Fill(dt)

     Return dt
    End Using
   End Using

  Catch exc As System.Threading.ThreadAbortException
   Throw

  Catch exc As System.Exception
   Throw New System.ApplicationException("clsDbCustomer.GetDataTable: Error retrieving data from table ""Customer"": " & exc.Message, exc)

  End Try

 End Function

#End Region

#Region " GetDataSet "

 ' Retrieve a strongly typed clsDsCustomer from the database.
 Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsCustomer

  Try
   Dim strQuery As String = "SELECT [fldCustomerID], " & _
"[fldCustomerCode], " & _
"[fldCustomerName], " & _
"[fldCustomerAddress], " & _
"[fldCustomerCity], " & _
"[fldCustomerState], " & _
"[fldCustomerPostcode], " & _
"[fldCustomerTel], " & _
"[fldCustomerFax], " & _
"[fldCustomerEmail], " & _
"[fldCustomerWeb], " & _
"[fldCustomerABN], " & _
"[fldCustomerContact1], " & _
"[fldCustomerContact2], " & _
"[fldCustomerActive], " & _
"[fldCustomerPoints]" & _
" FROM [Customer]"

   Using scmNew As New SqlCommand(strQuery, scConnection, stTransaction)
    scmNew.CommandTimeout = 30
    Using sdaNew As New SqlDataAdapter(scmNew)
     ' The data set is returned to the caller, so it is not disposed here.
     Dim ds As New clsDsCustomer

     ' Naming the source table 'Customer' makes Fill load the rows into the data set table of that
     ' name, creating such a table if the data set has none.
     sdaNew.Fill(ds, "Customer")

     Return ds
    End Using
   End Using

  Catch exc As System.Threading.ThreadAbortException
   Throw

  Catch exc As System.Exception
   Throw New System.ApplicationException("clsDbCustomer.GetDataSet: Error retrieving data from table ""Customer"": " & exc.Message, exc)

  End Try

 End Function

 ' Retrieve a strongly typed clsDsCustomer sorted as specified, from the database.
 Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsCustomer

  Try
   ' This is the same sort check as GetDataTableSort; only the fill target differs.
   If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
    Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
   End If

   Dim strQuery As String = "SELECT [fldCustomerID], " & _
"[fldCustomerCode], " & _
"[fldCustomerName], " & _
"[fldCustomerAddress], " & _
"[fldCustomerCity], " & _
"[fldCustomerState], " & _
"[fldCustomerPostcode], " & _
"[fldCustomerTel], " & _
"[fldCustomerFax], " & _
"[fldCustomerEmail], " & _
"[fldCustomerWeb], " & _
"[fldCustomerABN], " & _
"[fldCustomerContact1], " & _
"[fldCustomerContact2], " & _
"[fldCustomerActive], " & _
"[fldCustomerPoints]" & _
" FROM [Customer]" & _
 " ORDER BY " & OrderByTerm(strOrderBy)

   Using scmNew As New SqlCommand(strQuery, scConnection, stTransaction)
    scmNew.CommandTimeout = 30
    Using sdaNew As New SqlDataAdapter(scmNew)
     Dim ds As New clsDsCustomer

     ' The sorted rows go into the 'Customer' table of the new data set in the order the server
     ' returns them.
     sdaNew.Fill(ds, "Customer")

     Return ds
    End Using
   End Using

  Catch exc As System.Threading.ThreadAbortException
   Throw

  Catch exc As System.Exception
   Throw New System.ApplicationException("clsDbCustomer.GetDataSet: Error retrieving data from table ""Customer"": " & exc.Message, exc)

  End Try

 End Function

 ' Retrieve a strongly typed clsDsCustomer from the database
 ' using specific parameters.
 Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
   ParamArray aspParams() As SqlParameter) As clsDsCustomer

  Try
   ' Build the query with the parameters
   Dim strQuery As String
   Dim sbFields As New System.Collections.Generic.List(Of String)
   strQuery = "SELECT [fldCustomerID], " & _
"[fldCustomerCode], " & _
"[fldCustomerName], " & _
"[fldCustomerAddress], " & _
"[fldCustomerCity], " & _
"[fldCustomerState], " & _
"[fldCustomerPostcode], " & _
"[fldCustomerTel], " & _
"[fldCustomerFax], " & _
"[fldCustomerEmail], " & _
"[fldCustomerWeb], " & _
"[fldCustomerABN], " & _
"[fldCustomerContact1], " & _
"[fldCustomerContact2], " & _
"[fldCustomerActive], " & _
"[fldCustomerPoints]" & _
" FROM [Customer]"

   ' A name without a leading '@' stops the method before any SQL is sent, and the error arrives
   ' wrapped.
   For Each spParam As SqlParameter In aspParams
    If Not spParam.ParameterName.StartsWith("@") Then
     Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

    Else
     ' Matching here is equality only: string values are compared exactly, not as LIKE patterns.
     sbFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
    End If
   Next spParam

   If sbFields.Count > 0 Then
    strQuery = strQuery & " WHERE " & Join(sbFields.ToArray, " AND ")
   End If

   Using scmNew As New SqlCommand(strQuery, scConnection, stTransaction)
    scmNew.CommandTimeout = 30
    ' These must be the same objects whose names form the WHERE text, so the placeholders and the
    ' values stay in step.
    scmNew.Parameters.AddRange(aspParams)
    Using sdaNew As New SqlDataAdapter(scmNew)
     Dim ds As New clsDsCustomer

     ' When there are no parameters, the 'Customer' table of the data set receives every row.
     sdaNew.Fill(ds, "Customer")

     Return ds
    End Using
   End Using

  Catch exc As System.Threading.ThreadAbortException
   Throw

  Catch exc As System.Exception
   Throw New System.ApplicationException("clsDbCustomer.GetDataSet: Error retrieving data from table ""Customer"": " & exc.Message, exc)

  End Try

 End Function

 ' Retrieve a strongly typed clsDsCustomer sorted as specified, from the database
 ' using specific parameters.
 Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
   ParamArray aspParams() As SqlParameter) As clsDsCustomer

  Try
   ' Build the query with the parameters
   Dim strQuery As String
   Dim sbFields As New System.Collections.Generic.List(Of String)
   strQuery = "SELECT [fldCustomerID], " & _
"[fldCustomerCode], " & _
"[fldCustomerName], " & _
"[fldCustomerAddress], " & _
"[fldCustomerCity], " & _
"[fldCustomerState], " & _
"[fldCustomerPostcode], " & _
"[fldCustomerTel], " & _
"[fldCustomerFax], " & _
"[fldCustomerEmail], " & _
"[fldCustomerWeb], " & _
"[fldCustomerABN], " & _
"[fldCustomerContact1], " & _
"[fldCustomerContact2], " & _
"[fldCustomerActive], " & _
"[fldCustomerPoints]" & _
" FROM [Customer]"

   For Each spParam As SqlParameter In aspParams
    If Not spParam.ParameterName.StartsWith("@") Then
     Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

    Else
     sbFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
    End If
   Next spParam

   If sbFields.Count > 0 Then
    strQuery = strQuery & " WHERE " & Join(sbFields.ToArray, " AND ")
   End If

   ' The sort is checked after the WHERE clause, so a bad parameter name is reported first.
   If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
    Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
   End If

   ' ORDER BY goes after the optional WHERE, so it works whether or not any filter was given.
   strQuery = strQuery & " ORDER BY " & OrderByTerm(strOrderBy)

   Using scmNew As New SqlCommand(strQuery, scConnection, stTransaction)
    scmNew.CommandTimeout = 30
    scmNew.Parameters.AddRange(aspParams)
    Using sdaNew As New SqlDataAdapter(scmNew)
     Dim ds As New clsDsCustomer

     ' The filtered, sorted rows land in the data set's 'Customer' table, and the caller owns the
     ' data set.
     sdaNew.Fill(ds, "Customer")

     Return ds
    End Using
   End Using

  Catch exc As System.Threading.ThreadAbortException
   Throw

  Catch exc As System.Exception
   Throw New System.ApplicationException("clsDbCustomer.GetDataSet: Error retrieving data from table ""Customer"": " & exc.Message, exc)

  End Try

 End Function

#End Region

#End Region

End Class
