' Loads rows of the CustomerOEMProduct table into a caller's DataSet, always into a DataTable
' named "CustomerOEMProduct" with the same eleven columns, through overloads that differ only in
' how the SELECT is narrowed, ordered and run. One overload opens its own connection from
' Connection.PcsConnectionString, and every other one runs on the SqlConnection the caller passes,
' some inside the caller's SqlTransaction. Filters come either as the two key values or as a
' ParamArray of SqlParameter objects whose names also serve as column names. The Sort variants
' append the text returned by OrderByTerm after ORDER BY, and every overload turns any failure
' except a thread abort into an ApplicationException that keeps the original as its inner
' exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbCustomerOEMProduct

#Region " Generated Fill(...) Methods "

  '----------------------------------------------------------------------------------------------------
  ' Filling of DataSets
  '----------------------------------------------------------------------------------------------------
  
  ''' <summary>
  ''' Fill a dataset with the records matching the given key
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal lngfldCustomerOEMID As Long, ByVal strfldProductCode As String)
    ' Key lookup that needs no connection from the caller: the connection string comes from
    ' Connection.PcsConnectionString, the connection is opened here, and it is released when its
    ' Using block ends, even on error.
    Try

      '  Fill dataset.
      Dim stSQL As String
      ' The key values are not written into the SQL text; the WHERE clause holds named
      ' placeholders that are bound below. Whatever OrderByTerm returns for strOrderBy is placed
      ' verbatim after ORDER BY, so it must be valid ORDER BY text for these columns.
      stSQL = "SELECT [fldCustomerOEMID], [fldProductCode], " & _
          "[fldCustomerOEMProductPrice], " & _
          "[fldCustomerOEMProductITemsPack], " & _
          "[fldCustomerOEMProductLabel1], " & _
          "[fldCustomerOEMProductLabel1Name], " & _
          "[fldCustomerOEMProductLabel2], " & _
          "[fldCustomerOEMProductLabel2Name], " & _
          "[fldCustomerOEMProductLabel3], " & _
          "[fldCustomerOEMProductLabel3Name], " & _
          "[fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct] " & _
          "WHERE " & "[fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode" & _
          " ORDER BY " & OrderByTerm(strOrderBy)
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        ' The connection is opened before the adapter runs; SqlDataAdapter.Fill would otherwise
        ' open and close a closed connection on its own.
        scConnection.Open()
        Using cmdSelect As New SqlCommand(stSQL, scConnection)
          With cmdSelect
            ' CommandTimeout is in seconds; a query running longer than 30 seconds raises a
            ' SqlException, which the catch below wraps.
            .CommandTimeout = 30
            ' AddWithValue infers the SQL type from the .NET value, so the Long becomes a bigint
            ' parameter and the String an nvarchar parameter. A Nothing product code leaves the
            ' parameter without a value, and the command then fails instead of matching NULL.
            .Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
            .Parameters.AddWithValue("@fldProductCode", strfldProductCode)
          End With
          Using daAdapter As New SqlDataAdapter(cmdSelect)
            ' Fill creates the CustomerOEMProduct table with the selected columns if the DataSet
            ' lacks it; rows already in the table are kept, so repeated calls add further rows
            ' unless the table has a primary key to merge on.
            daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch Ex As Threading.ThreadAbortException
      ' Rethrowing ThreadAbortException unchanged keeps a thread abort from being turned into the
      ' ApplicationException below.
      Throw

    Catch Ex As Exception

      ' Every other failure, including SQL errors and timeouts, reaches the caller as an
      ' ApplicationException whose message names the table and repeats the inner message; the text
      ' says Fill even in this FillSort overload.
      Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: " & _
          "Error retrieving data from table ""CustomerOEMProduct"": " & _
          Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a dataset with all records
  ''' </summary>
  Friend Shared Sub Fill _
      (ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection)
    ' Unfiltered, unsorted read on the caller's connection. The connection may already be open; if
    ' it is closed, the adapter opens it for the fill and closes it again, and in neither case is
    ' it disposed here.
    Try

      '  Fill dataset.
      Dim stSQL As String
      ' With no WHERE clause the whole table is loaded, bounded only by its size and the 30-second
      ' timeout.
      stSQL = "SELECT [fldCustomerOEMID], [fldProductCode], " & _
          "[fldCustomerOEMProductPrice], " & _
          "[fldCustomerOEMProductITemsPack], " & _
          "[fldCustomerOEMProductLabel1], " & _
          "[fldCustomerOEMProductLabel1Name], " & _
          "[fldCustomerOEMProductLabel2], " & _
          "[fldCustomerOEMProductLabel2Name], " & _
          "[fldCustomerOEMProductLabel3], " & _
          "[fldCustomerOEMProductLabel3Name], " & _
          "[fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
      Using cmdSelect As New SqlCommand(stSQL, scConnection)
        cmdSelect.CommandTimeout = 30

        Using daAdapter As New SqlDataAdapter(cmdSelect)
          ' All overloads use this same table name, so results from different calls land in one
          ' DataTable of the DataSet.
          daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
        End Using
      End Using

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception

      ' Wrapping is identical in every overload, so a caller can catch ApplicationException
      ' whichever Fill variant it used.
      Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: " & _
          "Error retrieving data from table ""CustomerOEMProduct"": " & _
          Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a dataset with all records
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection)
    ' Same unfiltered read as the previous Fill with ORDER BY added; the ordering decides the
    ' order in which rows are appended to the DataTable.
    Try

      '  Fill dataset.
      Dim stSQL As String
      ' Unlike filter values, the ordering cannot be passed as a parameter, so the OrderByTerm
      ' result is spliced into the SQL text.
      stSQL = "SELECT [fldCustomerOEMID], [fldProductCode], " & _
          "[fldCustomerOEMProductPrice], " & _
          "[fldCustomerOEMProductITemsPack], " & _
          "[fldCustomerOEMProductLabel1], " & _
          "[fldCustomerOEMProductLabel1Name], " & _
          "[fldCustomerOEMProductLabel2], " & _
          "[fldCustomerOEMProductLabel2Name], " & _
          "[fldCustomerOEMProductLabel3], " & _
          "[fldCustomerOEMProductLabel3Name], " & _
          "[fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]" & _
          " ORDER BY " & OrderByTerm(strOrderBy)
      Using cmdSelect As New SqlCommand(stSQL, scConnection)
        ' The command is disposed at End Using, while the caller's connection stays in the state
        ' the adapter left it.
        cmdSelect.CommandTimeout = 30

        Using daAdapter As New SqlDataAdapter(cmdSelect)
          daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
        End Using
      End Using

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception

      Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: " & _
          "Error retrieving data from table ""CustomerOEMProduct"": " & _
          Ex.Message, Ex)
    End Try
  End Sub


  '----------------------------------------------------------------------------------------------------
  ' Filling of DataSets: Conditional
  '----------------------------------------------------------------------------------------------------

  ''' <summary>
  ''' Fill a dataset with filtered records
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
    ' Builds the WHERE clause from the parameters themselves: each parameter's name without its
    ' '@' is taken as the column to compare, so a parameter named @fldProductCode filters
    ' [fldProductCode].
    Try

      '  Fill dataset.
      Dim stSQL As String
      ' lstrParams collects one condition per parameter, in argument order, to be joined with AND.
      Dim lstrParams As New List(Of String)
      Dim spParam As SqlParameter

      stSQL = "SELECT [fldCustomerOEMID], [fldProductCode], " & _
          "[fldCustomerOEMProductPrice], " & _
          "[fldCustomerOEMProductITemsPack], " & _
          "[fldCustomerOEMProductLabel1], " & _
          "[fldCustomerOEMProductLabel1Name], " & _
          "[fldCustomerOEMProductLabel2], " & _
          "[fldCustomerOEMProductLabel2Name], " & _
          "[fldCustomerOEMProductLabel3], " & _
          "[fldCustomerOEMProductLabel3Name], " & _
          "[fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
      For Each spParam In aspParams
        ' The check throws inside the Try, so a name without '@' reaches the caller as the wrapped
        ' ApplicationException, with this message after the table error text. A Nothing array
        ' passed explicitly fails in this loop and is wrapped the same way.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException _
              ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Trim('@'c) strips '@' from both ends of the name, so @fldCustomerOEMID yields
        ' [fldCustomerOEMID] = @fldCustomerOEMID. The name goes into the brackets unchecked, so it
        ' must match a real column of the table or SQL Server rejects the query.
        lstrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      ' An empty ParamArray leaves the list empty and adds no WHERE, so the call returns the whole
      ' table. Two parameters give, for example, WHERE [fldCustomerOEMID] = @fldCustomerOEMID AND
      ' [fldProductCode] = @fldProductCode.
      If lstrParams.Count > 0 Then
        stSQL &= " WHERE " & Join(lstrParams.ToArray, " AND ")
      End If

      Using cmdSelect As New SqlCommand(stSQL, scConnection)
        cmdSelect.CommandTimeout = 30
        ' AddRange binds the caller's parameters under their own names, which are the same
        ' placeholders the loop wrote into the WHERE clause, so no separate mapping is needed.
        cmdSelect.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmdSelect)
          daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
        End Using
      End Using

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception

      Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: " & _
          "Error retrieving data from table ""CustomerOEMProduct"": " & _
          Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a dataset with filtered records
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
    ' Filtered read like the ParamArray Fill, with the result ordered by the OrderByTerm text.
    Try

      '  Fill dataset.
      Dim stSQL As String
      Dim lstrParams As New List(Of String)
      Dim spParam As SqlParameter

      stSQL = "SELECT [fldCustomerOEMID], [fldProductCode], " & _
          "[fldCustomerOEMProductPrice], " & _
          "[fldCustomerOEMProductITemsPack], " & _
          "[fldCustomerOEMProductLabel1], " & _
          "[fldCustomerOEMProductLabel1Name], " & _
          "[fldCustomerOEMProductLabel2], " & _
          "[fldCustomerOEMProductLabel2Name], " & _
          "[fldCustomerOEMProductLabel3], " & _
          "[fldCustomerOEMProductLabel3Name], " & _
          "[fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException _
              ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If lstrParams.Count > 0 Then
        stSQL &= " WHERE " & Join(lstrParams.ToArray, " AND ")
      End If
      ' ORDER BY is appended after the optional WHERE, so the clauses stay in valid order with or
      ' without filters, e.g. ... WHERE [fldProductCode] = @fldProductCode ORDER BY followed by
      ' the OrderByTerm result.
      stSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmdSelect As New SqlCommand(stSQL, scConnection)
        cmdSelect.CommandTimeout = 30
        ' Parameters are bound once the SQL text is final; they are matched by name, so their
        ' order in the array does not matter to SQL Server.
        cmdSelect.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmdSelect)
          daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
        End Using
      End Using

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception

      Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: " & _
          "Error retrieving data from table ""CustomerOEMProduct"": " & _
          Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a dataset with filtered records (LIKE operator for parameters that are strings)
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
    ' Variant of the ParamArray filter in which string-valued parameters are compared with LIKE
    ' and all others with =, so pattern matching depends on the caller putting SQL wildcards such
    ' as % or _ into the string value.
    Try

      '  Fill dataset.
      Dim stSQL As String
      Dim lstrParams As New List(Of String)
      Dim spParam As SqlParameter

      stSQL = "SELECT [fldCustomerOEMID], [fldProductCode], " & _
          "[fldCustomerOEMProductPrice], " & _
          "[fldCustomerOEMProductITemsPack], " & _
          "[fldCustomerOEMProductLabel1], " & _
          "[fldCustomerOEMProductLabel1Name], " & _
          "[fldCustomerOEMProductLabel2], " & _
          "[fldCustomerOEMProductLabel2Name], " & _
          "[fldCustomerOEMProductLabel3], " & _
          "[fldCustomerOEMProductLabel3Name], " & _
          "[fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException _
              ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The test is on the runtime type of Value, not on the parameter's DbType: Value "AB%"
        ' under @fldProductCode gives [fldProductCode] LIKE @fldProductCode, matching codes that
        ' begin with AB, while a Long under @fldCustomerOEMID gives an equality test.
        If TypeOf spParam.Value Is String Then
          lstrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          ' Nothing and DBNull.Value are not String, so such parameters fall to this equality
          ' branch.
          lstrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstrParams.Count > 0 Then
        ' A mixed call yields, for example, WHERE [fldProductCode] LIKE @fldProductCode AND
        ' [fldCustomerOEMID] = @fldCustomerOEMID.
        stSQL &= " WHERE " & Join(lstrParams.ToArray, " AND ")
      End If

      Using cmdSelect As New SqlCommand(stSQL, scConnection)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmdSelect)
          daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
        End Using
      End Using

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception

      Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: " & _
          "Error retrieving data from table ""CustomerOEMProduct"": " & _
          Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a dataset with filtered records (LIKE operator for parameters that are strings)
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
    ' Same LIKE-or-equality filter as FillLike, with the result ordered by the OrderByTerm text.
    Try

      '  Fill dataset.
      Dim stSQL As String
      Dim lstrParams As New List(Of String)
      Dim spParam As SqlParameter

      stSQL = "SELECT [fldCustomerOEMID], [fldProductCode], " & _
          "[fldCustomerOEMProductPrice], " & _
          "[fldCustomerOEMProductITemsPack], " & _
          "[fldCustomerOEMProductLabel1], " & _
          "[fldCustomerOEMProductLabel1Name], " & _
          "[fldCustomerOEMProductLabel2], " & _
          "[fldCustomerOEMProductLabel2Name], " & _
          "[fldCustomerOEMProductLabel3], " & _
          "[fldCustomerOEMProductLabel3Name], " & _
          "[fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException _
              ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The operator is chosen per parameter, so one call can mix LIKE and = conditions; a
        ' string without wildcard characters still goes through LIKE and then matches like an
        ' equality test.
        If TypeOf spParam.Value Is String Then
          lstrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          lstrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstrParams.Count > 0 Then
        stSQL &= " WHERE " & Join(lstrParams.ToArray, " AND ")
      End If
      ' ORDER BY follows the optional WHERE here too, so an empty ParamArray gives the whole table
      ' in the requested order.
      stSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmdSelect As New SqlCommand(stSQL, scConnection)
        cmdSelect.CommandTimeout = 30
        ' The placeholders written above are satisfied by these same parameter names.
        cmdSelect.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmdSelect)
          daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
        End Using
      End Using

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception

      Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: " & _
          "Error retrieving data from table ""CustomerOEMProduct"": " & _
          Ex.Message, Ex)
    End Try
  End Sub

  '----------------------------------------------------------------------------------------------------
  ' Filling of DataSets w/o recreating the connection
  '----------------------------------------------------------------------------------------------------

  ''' <summary>
  ''' Fill a dataset with the records matching the given key
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, ByVal lngfldCustomerOEMID As Long, ByVal strfldProductCode As String)
    ' Key lookup on the caller's connection: the same two-column WHERE as the first FillSort,
    ' without ordering and without opening a connection here.
    Try

      '  Fill dataset.
      Dim stSQL As String
      stSQL = "SELECT [fldCustomerOEMID], [fldProductCode], " & _
          "[fldCustomerOEMProductPrice], " & _
          "[fldCustomerOEMProductITemsPack], " & _
          "[fldCustomerOEMProductLabel1], " & _
          "[fldCustomerOEMProductLabel1Name], " & _
          "[fldCustomerOEMProductLabel2], " & _
          "[fldCustomerOEMProductLabel2Name], " & _
          "[fldCustomerOEMProductLabel3], " & _
          "[fldCustomerOEMProductLabel3Name], " & _
          "[fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct] " & _
          "WHERE " & "[fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode"
      Using cmdSelect As New SqlCommand(stSQL, scConnection)
        With cmdSelect
          .CommandTimeout = 30
          ' Both key values are bound as typed parameters, and only rows matching both the
          ' customer OEM ID and the product code are added.
          .Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
          .Parameters.AddWithValue("@fldProductCode", strfldProductCode)
        End With

        Using daAdapter As New SqlDataAdapter(cmdSelect)
          ' Found rows are appended to the same CustomerOEMProduct table the other overloads fill.
          daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
        End Using
      End Using

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception

      Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: " & _
          "Error retrieving data from table ""CustomerOEMProduct"": " & _
          Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a dataset with the records matching the given key
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, ByVal lngfldCustomerOEMID As Long, ByVal strfldProductCode As String)
    ' Ordered key lookup on the caller's connection; it matches the first FillSort except that
    ' connection handling is left to the caller.
    Try

      '  Fill dataset.
      Dim stSQL As String
      stSQL = "SELECT [fldCustomerOEMID], [fldProductCode], " & _
          "[fldCustomerOEMProductPrice], " & _
          "[fldCustomerOEMProductITemsPack], " & _
          "[fldCustomerOEMProductLabel1], " & _
          "[fldCustomerOEMProductLabel1Name], " & _
          "[fldCustomerOEMProductLabel2], " & _
          "[fldCustomerOEMProductLabel2Name], " & _
          "[fldCustomerOEMProductLabel3], " & _
          "[fldCustomerOEMProductLabel3Name], " & _
          "[fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct] " & _
          "WHERE " & "[fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode" & _
          " ORDER BY " & OrderByTerm(strOrderBy)
      Using cmdSelect As New SqlCommand(stSQL, scConnection)
        With cmdSelect
          .CommandTimeout = 30
          .Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
          ' The placeholders are bound by name, so adding them after the ORDER BY text was built
          ' has no effect on the query.
          .Parameters.AddWithValue("@fldProductCode", strfldProductCode)
        End With

        Using daAdapter As New SqlDataAdapter(cmdSelect)
          daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
        End Using
      End Using

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception

      Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: " & _
          "Error retrieving data from table ""CustomerOEMProduct"": " & _
          Ex.Message, Ex)
    End Try
  End Sub


  '----------------------------------------------------------------------------------------------------
  ' Filling of DataSets with Transaction
  '----------------------------------------------------------------------------------------------------

  ''' <summary>
  ''' Fill a dataset with all records with Transaction
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
    ' Unfiltered read on the caller's connection, run inside the caller's transaction. ADO.NET
    ' requires a command on a connection with a pending local transaction to carry that
    ' transaction, so these overloads serve reads while one is open; the read then also sees that
    ' transaction's own uncommitted changes.
    Try

      '  Fill dataset.
      Dim stSQL As String
      stSQL = "SELECT [fldCustomerOEMID], [fldProductCode], " & _
          "[fldCustomerOEMProductPrice], " & _
          "[fldCustomerOEMProductITemsPack], " & _
          "[fldCustomerOEMProductLabel1], " & _
          "[fldCustomerOEMProductLabel1Name], " & _
          "[fldCustomerOEMProductLabel2], " & _
          "[fldCustomerOEMProductLabel2Name], " & _
          "[fldCustomerOEMProductLabel3], " & _
          "[fldCustomerOEMProductLabel3Name], " & _
          "[fldCustomerOEMProductAltDescription] " & _
          "FROM [CustomerOEMProduct]"
      ' The transaction must belong to scConnection and still be active; otherwise the command
      ' fails when the adapter runs it, and the failure surfaces as the wrapped
      ' ApplicationException.
      Using cmdSelect As New SqlCommand(stSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30

        Using daAdapter As New SqlDataAdapter(cmdSelect)
          daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
        End Using
      End Using

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception

      Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: " & _
          "Error retrieving data from table ""CustomerOEMProduct"": " & _
          Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a dataset with all records with Transaction
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
    ' Transactional counterpart of the unfiltered FillSort.
    Try

      '  Fill dataset.
      Dim stSQL As String
      stSQL = "SELECT [fldCustomerOEMID], [fldProductCode], " & _
          "[fldCustomerOEMProductPrice], " & _
          "[fldCustomerOEMProductITemsPack], " & _
          "[fldCustomerOEMProductLabel1], " & _
          "[fldCustomerOEMProductLabel1Name], " & _
          "[fldCustomerOEMProductLabel2], " & _
          "[fldCustomerOEMProductLabel2Name], " & _
          "[fldCustomerOEMProductLabel3], " & _
          "[fldCustomerOEMProductLabel3Name], " & _
          "[fldCustomerOEMProductAltDescription] " & _
          "FROM [CustomerOEMProduct]" & _
          " ORDER BY " & OrderByTerm(strOrderBy)
      ' Passing the transaction to the constructor enlists the command before the adapter executes
      ' it.
      Using cmdSelect As New SqlCommand(stSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30

        Using daAdapter As New SqlDataAdapter(cmdSelect)
          daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
        End Using
      End Using

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception

      Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: " & _
          "Error retrieving data from table ""CustomerOEMProduct"": " & _
          Ex.Message, Ex)
    End Try
  End Sub


  '----------------------------------------------------------------------------------------------------
  ' Filling of DataSets with Transaction: Conditional
  '----------------------------------------------------------------------------------------------------

  ''' <summary>
  ''' Fill a dataset with filtered records with Transaction
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter)
    ' Transactional counterpart of the ParamArray Fill, building the same equality-only WHERE
    ' clause from parameter names.
    Try

      '  Fill dataset.
      Dim stSQL As String
      Dim lstrParams As New List(Of String)
      Dim spParam As SqlParameter

      stSQL = "SELECT [fldCustomerOEMID], [fldProductCode], " & _
          "[fldCustomerOEMProductPrice], " & _
          "[fldCustomerOEMProductITemsPack], " & _
          "[fldCustomerOEMProductLabel1], " & _
          "[fldCustomerOEMProductLabel1Name], " & _
          "[fldCustomerOEMProductLabel2], " & _
          "[fldCustomerOEMProductLabel2Name], " & _
          "[fldCustomerOEMProductLabel3], " & _
          "[fldCustomerOEMProductLabel3Name], " & _
          "[fldCustomerOEMProductAltDescription] " & _
          "FROM [CustomerOEMProduct]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException _
              ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' As in the other filters, the bracketed column name comes from the parameter name with
        ' its '@' stripped.
        lstrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      ' With no parameters the whole table is read inside the transaction.
      If lstrParams.Count > 0 Then
        stSQL &= " WHERE " & Join(lstrParams.ToArray, " AND ")
      End If

      Using cmdSelect As New SqlCommand(stSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        ' The same parameter objects supply both the placeholder names in the WHERE clause and the
        ' values sent with the command.
        cmdSelect.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmdSelect)
          daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
        End Using
      End Using

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception

      Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: " & _
          "Error retrieving data from table ""CustomerOEMProduct"": " & _
          Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a dataset with filtered records with Transaction
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter)
    ' Transactional counterpart of the ParamArray FillSort.
    Try

      '  Fill dataset.
      Dim stSQL As String
      Dim lstrParams As New List(Of String)
      Dim spParam As SqlParameter

      stSQL = "SELECT [fldCustomerOEMID], [fldProductCode], " & _
          "[fldCustomerOEMProductPrice], " & _
          "[fldCustomerOEMProductITemsPack], " & _
          "[fldCustomerOEMProductLabel1], " & _
          "[fldCustomerOEMProductLabel1Name], " & _
          "[fldCustomerOEMProductLabel2], " & _
          "[fldCustomerOEMProductLabel2Name], " & _
          "[fldCustomerOEMProductLabel3], " & _
          "[fldCustomerOEMProductLabel3Name], " & _
          "[fldCustomerOEMProductAltDescription] " & _
          "FROM [CustomerOEMProduct]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException _
              ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If lstrParams.Count > 0 Then
        stSQL &= " WHERE " & Join(lstrParams.ToArray, " AND ")
      End If
      ' ORDER BY is added after the optional WHERE, keeping the clause order valid when no
      ' parameters are given.
      stSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cmdSelect As New SqlCommand(stSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        ' Binding by name means the order of the parameters in the array does not matter.
        cmdSelect.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmdSelect)
          daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
        End Using
      End Using

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception

      Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: " & _
          "Error retrieving data from table ""CustomerOEMProduct"": " & _
          Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fill a dataset with filtered records with Transaction (LIKE operator for parameters that are strings)
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
      ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter)
    ' Transactional counterpart of FillLike: string values become LIKE conditions and everything
    ' else becomes an equality test.
    Try

      '  Fill dataset.
      Dim stSQL As String
      Dim lstrParams As New List(Of String)
      Dim spParam As SqlParameter

      stSQL = "SELECT [fldCustomerOEMID], [fldProductCode], " & _
          "[fldCustomerOEMProductPrice], " & _
          "[fldCustomerOEMProductITemsPack], " & _
          "[fldCustomerOEMProductLabel1], " & _
          "[fldCustomerOEMProductLabel1Name], " & _
          "[fldCustomerOEMProductLabel2], " & _
          "[fldCustomerOEMProductLabel2Name], " & _
          "[fldCustomerOEMProductLabel3], " & _
          "[fldCustomerOEMProductLabel3Name], " & _
          "[fldCustomerOEMProductAltDescription] " & _
          "FROM [CustomerOEMProduct]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException _
              ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' A parameter whose Value is a String, such as "AB%", yields a LIKE condition; Nothing,
        ' DBNull.Value and non-string values take the equality branch.
        If TypeOf spParam.Value Is String Then
          lstrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          lstrParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstrParams.Count > 0 Then
        ' Conditions are joined with AND, so every given parameter must match for a row to be
        ' returned.
        stSQL &= " WHERE " & Join(lstrParams.ToArray, " AND ")
      End If

      Using cmdSelect As New SqlCommand(stSQL, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        ' The command runs under stTransaction on scConnection, so the rows read include changes
        ' that transaction has not yet committed.
        cmdSelect.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(cmdSelect)
          daAdapter.Fill(dsDataSet, "CustomerOEMProduct")
        End Using
      End Using

    Catch Ex As Threading.ThreadAbortException
      Throw

    Catch Ex As Exception

      ' A bad parameter name, an unknown column, a transaction not tied to the connection or a
      ' timeout all end up in this one wrapped ApplicationException.
      Throw New ApplicationException("clsDbCustomerOEMProduct.Fill: " & _
          "Error retrieving data from table ""CustomerOEMProduct"": " & _
          Ex.Message, Ex)
    End Try
  End Sub

#End Region

End Class
