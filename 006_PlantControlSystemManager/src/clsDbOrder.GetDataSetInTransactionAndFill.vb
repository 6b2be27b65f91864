' Reads rows of the [Order] table into ADO.NET data sets, with every query selecting the same
' column list. The Get functions run on a connection and transaction the caller supplies and
' return a new clsDsOrder. The Fill subs open their own connection from
' Connection.PcsConnectionString and load a DataSet the caller passes in. Filters come from
' SqlParameter objects: each parameter name without its '@' becomes a column, compared with = or,
' in the Like variants, with LIKE for String values, all joined with AND. Sort variants pass the
' ORDER BY text to CheckOrderBy first, and failures other than ThreadAbortException are rewrapped
' as ApplicationException.
Option Explicit On
Option Strict On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Threading


Partial Friend NotInheritable Class clsDbOrder

#Region " GetDataSetSort Function "

  ''' <summary>
  ''' Returns a new clsDsOrder holding the [Order] rows that match every parameter by equality,
  ''' sorted by strOrderBy, read inside the caller's transaction.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsOrder

    Try
      Dim strSql As String
      Dim asWhere As New List(Of String)

      ' strOrderBy is spliced into the SQL as raw text, because SQL parameters can carry only
      ' values and not column names or sort directions, so it goes through CheckOrderBy before any
      ' SQL is built.
      CheckOrderBy(strOrderBy)
      strSql = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"
      For Each spParam As SqlParameter In aspParams
        ' A name without the prefix would produce a WHERE clause that refers to no parameter. This
        ' exception is raised inside the Try, so the general Catch below wraps it again and the
        ' caller sees it behind the "Error retrieving data" prefix.
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Trim strips '@' from both ends of the name, so "@OrderNumber" yields the condition
        ' "[OrderNumber] = @OrderNumber". The parameter name must therefore match a column name
        ' exactly.
        asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      ' With no parameters the list stays empty and no WHERE is added, so every row is read. Two
      ' parameters @SupplierCode and @OrderIsCompleted give " WHERE [SupplierCode] = @SupplierCode
      ' AND [OrderIsCompleted] = @OrderIsCompleted".
      If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
      ' The sort must come after the WHERE clause, because SQL requires that order of clauses.
      strSql &= " ORDER BY " & strOrderBy
      ' SqlClient requires a command on a connection with a pending local transaction to be
      ' enlisted in that transaction, so stTransaction must belong to scConnection.
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        ' Timeout is in seconds.
        scCommand.CommandTimeout = 30
        ' The caller's own SqlParameter objects are attached here, so none of them may already
        ' belong to another command's parameter collection.
        scCommand.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlDataAdapter(scCommand)
          ' The adapter leaves an already open connection open, so the transaction and connection
          ' stay usable by the caller after this returns.
          GetDataSetSort = New clsDsOrder
          daAdapter.Fill(GetDataSetSort, clsDsOrder.mstrTableName)
        End Using
      End Using

    Catch odExc As ThreadAbortException
      'Re-throw the ThreadAbortException so that the system can clean it up on an ASP.Net page.
      Throw

    Catch exc As Exception
      ' The original exception is kept as InnerException. The message prefix names GetDataSet, the
      ' same prefix the other data set functions use.
      Throw New ApplicationException("clsDbOrder.GetDataSet: Error retrieving data from table """ & clsDsOrder.mstrTableName & """: " & exc.Message, exc)

    End Try

  End Function

#End Region

#Region " GetDataSetLike Function "

  ''' <summary>
  ''' Returns a new clsDsOrder with the [Order] rows matching every parameter, using LIKE for String
  ''' values and equality otherwise, read in the caller's transaction and in no requested order.
  ''' </summary>
  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsOrder

    Try
      Dim strSql As String
      Dim asWhere As New List(Of String)

      strSql = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"
      For Each spParam As SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' A String value is used as a LIKE pattern, so wildcards in it take effect. For example,
        ' @OrderNumber = "PO1%" matches every order number starting with PO1, while a value with
        ' no wildcard behaves almost like equality.
        If TypeOf spParam.Value Is String Then
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          ' Any non-String value, including DBNull.Value, takes the equality form instead.
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      ' Conditions are joined with AND, so a row must satisfy every one of them.
      If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlDataAdapter(scCommand)
          ' No ORDER BY is added, so row order is whatever the server returns.
          GetDataSetLike = New clsDsOrder
          daAdapter.Fill(GetDataSetLike, clsDsOrder.mstrTableName)
        End Using
      End Using

    Catch odExc As ThreadAbortException
      'Re-throw the ThreadAbortException so that the system can clean it up on an ASP.Net page.
      Throw

    Catch exc As Exception
      ' Any failure, including a missing '@' prefix, arrives here and is wrapped with the same
      ' GetDataSet prefix as the other data set functions.
      Throw New ApplicationException("clsDbOrder.GetDataSet: Error retrieving data from table """ & clsDsOrder.mstrTableName & """: " & exc.Message, exc)

    End Try

  End Function

#End Region

#Region " GetDataSetLikeSort Function "

  ''' <summary>
  ''' Combines the LIKE filtering of GetDataSetLike with the sorting of GetDataSetSort, still
  ''' running on the caller's connection and transaction.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsOrder

    Try
      Dim strSql As String
      Dim asWhere As New List(Of String)

      ' Checked before the parameter loop, so an unacceptable sort string fails the call before
      ' any parameter is examined.
      CheckOrderBy(strOrderBy)
      strSql = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"
      For Each spParam As SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' For example, @SupplierCode = "X%" and @OrderIsLocked = False give " WHERE [SupplierCode]
        ' LIKE @SupplierCode AND [OrderIsLocked] = @OrderIsLocked".
        If TypeOf spParam.Value Is String Then
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
      ' ORDER BY is appended after the optional WHERE, so the sort applies whether or not any
      ' filter was given.
      strSql &= " ORDER BY " & strOrderBy
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlDataAdapter(scCommand)
          GetDataSetLikeSort = New clsDsOrder
          ' Fill loads the rows into the table named mstrTableName, so callers read results from
          ' that table of the returned data set.
          daAdapter.Fill(GetDataSetLikeSort, clsDsOrder.mstrTableName)
        End Using
      End Using

    Catch odExc As ThreadAbortException
      'Re-throw the ThreadAbortException so that the system can clean it up on an ASP.Net page.
      Throw

    Catch exc As Exception
      Throw New ApplicationException("clsDbOrder.GetDataSet: Error retrieving data from table """ & clsDsOrder.mstrTableName & """: " & exc.Message, exc)

    End Try

  End Function

#End Region

#Region " GetDataSet Function "

  ''' <summary>
  ''' Returns a new clsDsOrder with the [Order] rows whose OrderID equals guidOrderID, read inside
  ''' the caller's transaction.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidOrderID As System.Guid) As clsDsOrder

    Try
      Dim strSql As String
      strSql = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order] WHERE [OrderID] = @OrderID"
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        ' AddWithValue infers the SQL type from the Guid value, which maps to uniqueidentifier.
        scCommand.Parameters.AddWithValue("@OrderID", guidOrderID)
        Using daAdapter As New SqlDataAdapter(scCommand)
          GetDataSet = New clsDsOrder
          ' If no row has that ID, the table is simply left empty and no exception is raised, so
          ' callers must check the row count.
          daAdapter.Fill(GetDataSet, clsDsOrder.mstrTableName)
        End Using
      End Using

    Catch odExc As ThreadAbortException
      'Re-throw the ThreadAbortException so that the system can clean it up on an ASP.Net page.
      Throw

    Catch exc As Exception
      Throw New ApplicationException("clsDbOrder.GetDataSet: Error retrieving data from table """ & clsDsOrder.mstrTableName & """: " & exc.Message, exc)

    End Try

  End Function

#End Region

#Region " GetRecord Function (1 Field) "

  ''' <summary>
  ''' Runs the same query as GetDataSet for one OrderID, and only the error message prefix differs.
  ''' It overloads the ParamArray GetRecord by its Guid argument.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidOrderID As System.Guid) As clsDsOrder

    Try
      Dim strSql As String
      strSql = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order] WHERE [OrderID] = @OrderID"
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        ' The parameter name must stay "@OrderID" to match the placeholder in the SQL text above.
        scCommand.Parameters.AddWithValue("@OrderID", guidOrderID)
        Using daAdapter As New SqlDataAdapter(scCommand)
          GetRecord = New clsDsOrder
          ' The result is a fresh clsDsOrder, so nothing from earlier calls is mixed in.
          daAdapter.Fill(GetRecord, clsDsOrder.mstrTableName)
        End Using
      End Using

    Catch odExc As ThreadAbortException
      'Re-throw the ThreadAbortException so that the system can clean it up on an ASP.Net page.
      Throw

    Catch exc As Exception
      ' The message prefix is GetRecord here, unlike GetDataSet, which runs the same query.
      Throw New ApplicationException("clsDbOrder.GetRecord: Error retrieving data from table """ & clsDsOrder.mstrTableName & """: " & exc.Message, exc)

    End Try

  End Function

#End Region

#Region " GetRecord Function (Multiple Fields) "

  ''' <summary>
  ''' Returns a new clsDsOrder with the rows matching every parameter by equality. It behaves like
  ''' GetDataSetSort without the ORDER BY, inside the caller's transaction.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsOrder

    Try
      Dim strSql As String
      Dim asWhere As New List(Of String)

      strSql = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"
      For Each spParam As SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Each condition compares the bracketed column with the parameter of the same name, for
        ' example "[OperatorCode] = @OperatorCode".
        asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        ' Parameters are added after the SQL text is final, and their names must match the
        ' placeholders written into the WHERE clause above.
        scCommand.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlDataAdapter(scCommand)
          GetRecord = New clsDsOrder
          daAdapter.Fill(GetRecord, clsDsOrder.mstrTableName)
        End Using
      End Using

    Catch odExc As ThreadAbortException
      'Re-throw the ThreadAbortException so that the system can clean it up on an ASP.Net page.
      Throw

    Catch exc As Exception
      ' Wraps every failure except thread aborts, with the original exception kept as
      ' InnerException.
      Throw New ApplicationException("clsDbOrder.GetRecord: Error retrieving data from table """ & clsDsOrder.mstrTableName & """: " & exc.Message, exc)

    End Try

  End Function

#End Region

#Region " GetRecordLike Function (Multiple Fields) "

  ''' <summary>
  ''' Returns a new clsDsOrder using the GetDataSetLike rules (LIKE for String values, equality
  ''' otherwise), but reports errors under the GetRecord prefix.
  ''' </summary>
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsOrder

    Try
      Dim strSql As String
      Dim asWhere As New List(Of String)
      strSql = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"
      For Each spParam As SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Whether LIKE is used depends on the runtime type of Value, not on SqlDbType, so a string
        ' column filtered with a non-String value still gets equality.
        If TypeOf spParam.Value Is String Then
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        ' With an empty parameter array nothing is added and the query reads the whole table.
        scCommand.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlDataAdapter(scCommand)
          GetRecordLike = New clsDsOrder
          daAdapter.Fill(GetRecordLike, clsDsOrder.mstrTableName)
        End Using
      End Using

    Catch odExc As ThreadAbortException
      'Re-throw the ThreadAbortException so that the system can clean it up on an ASP.Net page.
      Throw

    Catch exc As Exception
      ' The same GetRecord prefix as the exact-match GetRecord, so the message alone does not tell
      ' which variant failed.
      Throw New ApplicationException("clsDbOrder.GetRecord: Error retrieving data from table """ & clsDsOrder.mstrTableName & """: " & exc.Message, exc)

    End Try

  End Function

#End Region

#Region " Fill Sub "

  ''' <summary>
  ''' Loads every [Order] row into the table named mstrTableName of the caller's DataSet, on a
  ''' connection opened and closed here, outside any transaction.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

    Try
      Dim strSql As String
      strSql = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"
      ' The connection is created per call from Connection.PcsConnectionString, so this work
      ' cannot join a transaction held elsewhere.
      Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
        ' Opened explicitly, so the adapter finds an open connection and leaves the closing to
        ' this method.
        scConnection.Open()
        Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          Using daAdapter As New SqlDataAdapter(scCommand)
            ' Fill adds rows to the named table and does not clear what the DataSet already holds,
            ' so callers that reuse a DataSet must clear it themselves if they want only fresh
            ' rows.
            daAdapter.Fill(dsDataSet, clsDsOrder.mstrTableName)
          End Using
        End Using
        ' Close runs on the success path; if an exception is thrown, the Using block's Dispose
        ' still closes the connection.
        scConnection.Close()
      End Using

    Catch odExc As ThreadAbortException
      'Re-throw the ThreadAbortException so that the system can clean it up on an ASP.Net page.
      Throw

    Catch exc As Exception
      ' The message prefix Fill is shared by all Fill and FillSort variants.
      Throw New ApplicationException("clsDbOrder.Fill: Error retrieving data from table """ & clsDsOrder.mstrTableName & """: " & exc.Message, exc)

    End Try

  End Sub

#End Region

#Region " FillSort Sub "

  ''' <summary>
  ''' Loads all [Order] rows sorted by strOrderBy into the caller's DataSet, on its own connection.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

    Try
      Dim strSql As String
      ' Called before the SQL literal is built, because strOrderBy is concatenated into it as raw
      ' text.
      CheckOrderBy(strOrderBy)
      ' With no WHERE clause, the sort text follows the table name directly.
      strSql = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order] ORDER BY " & strOrderBy
      Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          Using daAdapter As New SqlDataAdapter(scCommand)
            ' Rows go to the table named mstrTableName in whatever DataSet was passed, typed or
            ' not.
            daAdapter.Fill(dsDataSet, clsDsOrder.mstrTableName)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch odExc As ThreadAbortException
      'Re-throw the ThreadAbortException so that the system can clean it up on an ASP.Net page.
      Throw

    Catch exc As Exception
      ' Sort failures are reported under the plain Fill prefix.
      Throw New ApplicationException("clsDbOrder.Fill: Error retrieving data from table """ & clsDsOrder.mstrTableName & """: " & exc.Message, exc)

    End Try

  End Sub

#End Region

#Region " Fill Sub (Multiple Fields Params) "

  ''' <summary>
  ''' Fills the caller's DataSet with the rows matching every parameter by equality. Calling
  ''' Fill(ds) with no parameters binds to the non-ParamArray overload, which builds the same
  ''' unfiltered query.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

    Try
      Dim strSql As String
      Dim asWhere As New List(Of String)

      strSql = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"
      For Each spParam As SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The same name-to-column mapping as the Get functions: "@OrderIsExported" becomes
        ' "[OrderIsExported] = @OrderIsExported".
        asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
      Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          ' The caller's parameter objects are attached to this command and cannot already sit in
          ' another command's parameter collection.
          scCommand.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(scCommand)
            daAdapter.Fill(dsDataSet, clsDsOrder.mstrTableName)
          End Using
        End Using
        ' Closed before the Using block ends on success; Dispose covers the exception path.
        scConnection.Close()
      End Using

    Catch odExc As ThreadAbortException
      'Re-throw the ThreadAbortException so that the system can clean it up on an ASP.Net page.
      Throw

    Catch exc As Exception
      ' A missing '@' prefix is thrown before the connection is opened and surfaces wrapped with
      ' this prefix.
      Throw New ApplicationException("clsDbOrder.Fill: Error retrieving data from table """ & clsDsOrder.mstrTableName & """: " & exc.Message, exc)

    End Try

  End Sub

#End Region

#Region " FillSort Sub (Multiple Fields Params) "

  ''' <summary>
  ''' Fills the caller's DataSet with rows matching every parameter by equality, sorted by
  ''' strOrderBy, on a connection opened here.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

    Try
      Dim strSql As String
      Dim asWhere As New List(Of String)

      ' Validated first, so a bad sort string fails before any parameter name is checked or any
      ' connection is opened.
      CheckOrderBy(strOrderBy)
      strSql = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"
      For Each spParam As SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
      ' ORDER BY must follow the optional WHERE clause.
      strSql &= " ORDER BY " & strOrderBy
      Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(scCommand)
            daAdapter.Fill(dsDataSet, clsDsOrder.mstrTableName)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch odExc As ThreadAbortException
      'Re-throw the ThreadAbortException so that the system can clean it up on an ASP.Net page.
      Throw

    Catch exc As Exception
      ' All FillSort failures share the Fill prefix, with the cause kept as InnerException.
      Throw New ApplicationException("clsDbOrder.Fill: Error retrieving data from table """ & clsDsOrder.mstrTableName & """: " & exc.Message, exc)

    End Try

  End Sub

#End Region

#Region " FillLike Sub (Multiple Fields Params) "

  ''' <summary>
  ''' Fills the caller's DataSet using LIKE for String values and equality for everything else, on a
  ''' connection opened here, in no requested order.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

    Try
      Dim strSql As String
      Dim asWhere As New List(Of String)

      strSql = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"
      For Each spParam As SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' For example, @OrderNote = "%urgent%" matches notes containing that word, while a Boolean
        ' @OrderIsCollect = True stays an equality test.
        If TypeOf spParam.Value Is String Then
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
      Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(scCommand)
            ' The rows are added to those already present in the named table.
            daAdapter.Fill(dsDataSet, clsDsOrder.mstrTableName)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch odExc As ThreadAbortException
      'Re-throw the ThreadAbortException so that the system can clean it up on an ASP.Net page.
      Throw

    Catch exc As Exception
      ' Wrapped like the other Fill variants, with the inner exception kept.
      Throw New ApplicationException("clsDbOrder.Fill: Error retrieving data from table """ & clsDsOrder.mstrTableName & """: " & exc.Message, exc)

    End Try

  End Sub

#End Region

#Region " FillLikeSort Sub (Multiple Fields Params) "

  ''' <summary>
  ''' Combines FillLike filtering with a sort by strOrderBy, on its own connection.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

    Try
      Dim strSql As String
      Dim asWhere As New List(Of String)

      ' strOrderBy is checked before anything else, because it is concatenated into the SQL
      ' without parameters.
      CheckOrderBy(strOrderBy)
      strSql = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"
      For Each spParam As SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The choice between LIKE and = is made per parameter, so string and non-string filters
        ' can be mixed freely in one call.
        If TypeOf spParam.Value Is String Then
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      If asWhere.Count > 0 Then strSql &= " WHERE " & Join(asWhere.ToArray, " AND ")
      ' The sort is appended last, after the WHERE clause if there is one.
      strSql &= " ORDER BY " & strOrderBy
      Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(scCommand)
            daAdapter.Fill(dsDataSet, clsDsOrder.mstrTableName)
          End Using
        End Using
        ' Explicit close on success; the Using block disposes the connection if Fill throws.
        scConnection.Close()
      End Using

    Catch odExc As ThreadAbortException
      'Re-throw the ThreadAbortException so that the system can clean it up on an ASP.Net page.
      Throw

    Catch exc As Exception
      ' The final wrapper for FillLikeSort, again under the shared Fill prefix.
      Throw New ApplicationException("clsDbOrder.Fill: Error retrieving data from table """ & clsDsOrder.mstrTableName & """: " & exc.Message, exc)

    End Try

  End Sub

#End Region

End Class
