Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbProductBarcodes

  ''' <summary>
  ''' Fills a DataSet with records from the "ProductBarcodes" table in the database
  ''' 
  ''' This DataSet only contains a single table.
  ''' 
  ''' </summary>
  Friend Overloads Shared Function GetDataSetSort(strOrderBy As String, _
        scConnection As SqlConnection, _
        stTransaction As SqlTransaction) As clsDsProductBarcodes

    ' No WHERE clause is built here, so every row of the table comes back, only reordered.
    Try
      ' strOrderBy is inserted as SQL text, so it must be a valid ORDER BY list such as
      ' "[fldProductCode], [fldProductAltBarcodes] DESC".
      Dim strSQL As String = _
            "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] " & _
            "FROM [ProductBarcodes] " & _
            "ORDER BY " & OrderByTerm(strOrderBy)
      ' Passing stTransaction enlists the command in the caller's transaction, so the query sees
      ' that transaction's uncommitted changes. SqlClient rejects a command without it while its
      ' connection has a pending local transaction. This method neither opens nor closes
      ' scConnection, because the caller owns it.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        ' 30 seconds; when it runs out, a SqlException is raised, and the Catch below wraps it
        ' like any other error.
        scCommand.CommandTimeout = 30

        Using daAdapter As New SqlDataAdapter(scCommand)
          ' Assigning to the function name sets the return value, and a fresh set per call means
          ' no rows are shared with earlier results.
          GetDataSetSort = New clsDsProductBarcodes
          ' If scConnection is closed, Fill opens it and closes it again afterwards; if it is
          ' open, Fill leaves it open. The name "ProductBarcodes" is the table the rows are mapped
          ' into.
          daAdapter.Fill(GetDataSetSort, "ProductBarcodes")
        End Using 'daAdapter
      End Using 'scCommand

    Catch e As Threading.ThreadAbortException
      ' Rethrown unchanged so a thread abort keeps its own type instead of being wrapped as an
      ' ApplicationException.
      Throw
    Catch e As Exception
      ' SqlExceptions and the parameter-name check all end here, so callers only see
      ' ApplicationException, with the original error kept as InnerException.
      Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: " & _
            "Error retrieving data from table ""ProductBarcodes"": " & e.Message, e)
    End Try
  End Function 'GetDataSetSort

  ''' <summary>
  ''' Fills a DataSet with records from the "ProductBarcodes" table in the database
  ''' 
  ''' This DataSet only contains a single table.
  ''' 
  ''' </summary>
  Friend Overloads Shared Function GetDataSet(scConnection As SqlConnection, _
        stTransaction As SqlTransaction, _
        ParamArray aspParams() As SqlParameter) As clsDsProductBarcodes

    ' With an empty ParamArray the loop adds nothing, no WHERE is appended and the whole table is
    ' returned.
    Try
      'Build string of field names
      Dim lstParametersIn As New Generic.List(Of String)
      Dim strSQL As String = _
            "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] " & _
            "FROM [ProductBarcodes]"

      'Add Parameter values
      Dim spParam As SqlParameter
      ' Each parameter's name, without '@', must be an existing column name, because that name is
      ' used directly as the column in the filter.
      For Each spParam In aspParams
        ' The throw happens inside the Try, so the Catch below rewraps this message with the
        ' method prefix.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Trim strips '@' from both ends, so "@fldProductCode" yields "[fldProductCode] =
        ' @fldProductCode". Only the name goes into the SQL text; the value travels as a
        ' parameter.
        lstParametersIn.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      If lstParametersIn.Count > 0 Then
        ' Two parameters, @fldProductCode and @fldProductAltSupplier, give " WHERE
        ' [fldProductCode] = @fldProductCode AND [fldProductAltSupplier] =
        ' @fldProductAltSupplier". A row must match every condition.
        strSQL &= " WHERE " & Join(lstParametersIn.ToArray(), " AND ")
      End If

      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        ' The caller's SqlParameter objects themselves are added, so their names must equal the
        ' placeholders built above. ADO.NET allows a SqlParameter in only one collection at a
        ' time.
        scCommand.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(scCommand)
          GetDataSet = New clsDsProductBarcodes
          daAdapter.Fill(GetDataSet, "ProductBarcodes")
        End Using 'daAdapter
      End Using 'scCommand

    Catch e As Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: " & _
            "Error retrieving data from table ""ProductBarcodes"": " & e.Message, e)
    End Try
  End Function 'GetDataSet

  ''' <summary>
  ''' Fills a DataSet with records from the "ProductBarcodes" table in the database
  ''' 
  ''' This DataSet only contains a single table.
  ''' 
  ''' </summary>
  Friend Overloads Shared Function GetDataSetSort(strOrderBy As String, _
        scConnection As SqlConnection, _
        stTransaction As SqlTransaction, _
        ParamArray aspParams() As SqlParameter) As clsDsProductBarcodes

    ' Same filter building as GetDataSet with parameters, followed by an ORDER BY.
    Try
      'Build string of field names
      Dim lstParametersIn As New Generic.List(Of String)
      Dim strSQL As String = _
            "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] " & _
            "FROM [ProductBarcodes]"

      'Add Parameter values
      Dim spParam As SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstParametersIn.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      If lstParametersIn.Count > 0 Then
        strSQL &= " WHERE " & Join(lstParametersIn.ToArray(), " AND ")
      End If

      ' ORDER BY must follow WHERE in SQL, which is why it is appended only after the filter is
      ' complete. With no parameters the text is just SELECT ... FROM ... ORDER BY.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        ' Added after the SQL text is final; the collection only binds values by name, so the
        ' order of parameters does not matter.
        scCommand.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(scCommand)
          GetDataSetSort = New clsDsProductBarcodes
          daAdapter.Fill(GetDataSetSort, "ProductBarcodes")
        End Using 'daAdapter
      End Using 'scCommand

    Catch e As Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: " & _
            "Error retrieving data from table ""ProductBarcodes"": " & e.Message, e)
    End Try
  End Function 'GetDataSetSort

  ''' <summary>
  ''' Fills a DataSet with records from the "ProductBarcodes" table in the database
  ''' 
  ''' This DataSet only contains a single table.
  ''' 
  ''' </summary>
  Friend Overloads Shared Function GetDataSetLike(scConnection As SqlConnection, _
        stTransaction As SqlTransaction, _
        ParamArray aspParams() As SqlParameter) As clsDsProductBarcodes

    ' Like GetDataSet with parameters, except that string values are matched with LIKE instead of
    ' =.
    Try
      'Build string of field names
      Dim lstParametersIn As New Generic.List(Of String)
      Dim strSQL As String = _
            "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] " & _
            "FROM [ProductBarcodes]"

      'Add Parameter values
      Dim spParam As SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The choice rests on the runtime type of Value, not on SqlDbType. A Nothing or DBNull
        ' value is not a String, so it gets "=", which under SQL Server's default ANSI_NULLS
        ' setting matches no row.
        If TypeOf (spParam.Value) Is String Then
          ' No wildcards are added here, so the caller puts them in the value. "ABC%" matches
          ' every code starting with ABC, while "ABC" alone behaves like equality.
          lstParametersIn.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          ' Numbers, dates and other non-string values keep exact matching even in this LIKE
          ' variant.
          lstParametersIn.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstParametersIn.Count > 0 Then
        strSQL &= " WHERE " & Join(lstParametersIn.ToArray(), " AND ")
      End If

      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(scCommand)
          GetDataSetLike = New clsDsProductBarcodes
          daAdapter.Fill(GetDataSetLike, "ProductBarcodes")
        End Using 'daAdapter
      End Using 'scCommand

    Catch e As Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: " & _
            "Error retrieving data from table ""ProductBarcodes"": " & e.Message, e)
    End Try
  End Function 'GetDataSetLike

  ''' <summary>
  ''' Fills a DataSet with records from the "ProductBarcodes" table in the database
  ''' 
  ''' This DataSet only contains a single table.
  ''' 
  ''' </summary>
  Friend Overloads Shared Function GetDataSetLikeSort(strOrderBy As String, _
        scConnection As SqlConnection, _
        stTransaction As SqlTransaction, _
        ParamArray aspParams() As SqlParameter) As clsDsProductBarcodes

    ' Combines the LIKE/equality choice of GetDataSetLike with the ORDER BY of GetDataSetSort.
    Try
      'Build string of field names
      Dim lstParametersIn As New Generic.List(Of String)
      Dim strSQL As String = _
            "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] " & _
            "FROM [ProductBarcodes]"

      'Add Parameter values
      Dim spParam As SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The same per-value rule as GetDataSetLike: String values use LIKE and everything else
        ' uses =.
        If TypeOf (spParam.Value) Is String Then
          lstParametersIn.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          lstParametersIn.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstParametersIn.Count > 0 Then
        strSQL &= " WHERE " & Join(lstParametersIn.ToArray(), " AND ")
      End If
      ' The sort clause comes last, after the optional WHERE.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(scCommand)
          GetDataSetLikeSort = New clsDsProductBarcodes
          daAdapter.Fill(GetDataSetLikeSort, "ProductBarcodes")
        End Using 'daAdapter
      End Using 'scCommand

    Catch e As Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: " & _
            "Error retrieving data from table ""ProductBarcodes"": " & e.Message, e)
    End Try
  End Function 'GetDataSetLikeSort

  ''' <summary>
  ''' Fills a DataSet for the Given Primary Key with records from the "ProductBarcodes" table in the database
  ''' 
  ''' This DataSet only contains a single table.
  ''' 
  ''' </summary>
  Friend Overloads Shared Function GetDataSet(scConnection As SqlConnection,
        stTransaction As SqlTransaction, strfldProductCode As String, lngfldProductAltBarcodes As Int64) As clsDsProductBarcodes

    ' Fixed query on both key columns, so a row matches only when fldProductCode and
    ' fldProductAltBarcodes both equal the arguments. No match leaves the table empty without
    ' raising an error.
    Try
      Dim strSQL As String
      strSQL = _
            "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] " & _
            "FROM [ProductBarcodes] " & _
            "WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        ' AddWithValue infers the SQL type from the .NET value, so a String becomes NVarChar.
        scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
        ' An Int64 argument becomes BigInt.
        scCommand.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)

        Using daAdapter As New SqlDataAdapter(scCommand)
          GetDataSet = New clsDsProductBarcodes
          daAdapter.Fill(GetDataSet, "ProductBarcodes")
        End Using 'daAdapter
      End Using 'scCommand

    Catch e As Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbProductBarcodes.GetDataSet: " & _
            "Error retrieving data from table ""ProductBarcodes"": " & e.Message, e)
    End Try
  End Function 'GetDataSet

  ''' <summary>
  ''' Returns a DataSet for the given Primary Key with records from the "ProductBarcodes" table in the database
  ''' 
  ''' This DataSet only contains a single table.
  ''' 
  ''' </summary>
  Friend Overloads Shared Function GetRecord(scConnection As SqlConnection, _
        stTransaction As SqlTransaction, strfldProductCode As String, lngfldProductAltBarcodes As Int64) As clsDsProductBarcodes

    ' Runs the same SQL and parameters as the key-based GetDataSet; only the prefix of the error
    ' message differs.
    Try
      Dim strSQL As String
      strSQL = _
            "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] " & _
            "FROM [ProductBarcodes] " & _
            "WHERE [fldProductCode] = @fldProductCode AND [fldProductAltBarcodes] = @fldProductAltBarcodes"

      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
        scCommand.Parameters.AddWithValue("@fldProductAltBarcodes", lngfldProductAltBarcodes)

        Using daAdapter As New SqlDataAdapter(scCommand)
          GetRecord = New clsDsProductBarcodes
          daAdapter.Fill(GetRecord, "ProductBarcodes")
        End Using 'daAdapter
      End Using 'scCommand

    Catch e As Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbProductBarcodes.GetRecord: " & _
            "Error retrieving data from table ""ProductBarcodes"": " & e.Message, e)
    End Try
  End Function 'GetRecord

  ''' <summary>
  ''' Returns a DataSet with records from the "ProductBarcodes" table in the database
  ''' 
  ''' This DataSet only contains a single table.
  ''' 
  ''' </summary>
  Friend Overloads Shared Function GetRecord(scConnection As SqlConnection, _
        stTransaction As SqlTransaction, _
        ParamArray aspParams() As SqlParameter) As clsDsProductBarcodes

    ' Same equality filtering as GetDataSet with a ParamArray; with no parameters it returns the
    ' whole table despite the name.
    Try
      'Build string of field names
      Dim lstParametersIn As New Generic.List(Of String)
      Dim strSQL As String = _
            "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] " & _
            "FROM [ProductBarcodes]"

      'Add Parameter values
      Dim spParam As SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstParametersIn.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      If lstParametersIn.Count > 0 Then
        strSQL &= " WHERE " & Join(lstParametersIn.ToArray(), " AND ")
      End If

      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(scCommand)
          GetRecord = New clsDsProductBarcodes
          daAdapter.Fill(GetRecord, "ProductBarcodes")
        End Using 'daAdapter
      End Using 'scCommand

    Catch e As Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbProductBarcodes.GetRecord: " & _
            "Error retrieving data from table ""ProductBarcodes"": " & e.Message, e)
    End Try
  End Function 'GetRecord

  ''' <summary>
  ''' Returns a DataSet with records from the "ProductBarcodes" table in the database
  ''' 
  ''' This DataSet only contains a single table.
  ''' 
  ''' </summary>
  Friend Overloads Shared Function GetRecordLike(scConnection As SqlConnection, _
        stTransaction As SqlTransaction, _
        ParamArray aspParams() As SqlParameter) As clsDsProductBarcodes

    ' Same LIKE/equality filtering as GetDataSetLike, with GetRecord in the error message.
    Try
      'Build string of field names
      Dim lstParametersIn As New Generic.List(Of String)
      Dim strSQL As String = _
            "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] " & _
            "FROM [ProductBarcodes]"

      'Add Parameter values
      Dim spParam As SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' String values become LIKE conditions, so one call can return many rows when the value
        ' has wildcards.
        If TypeOf (spParam.Value) Is String Then
          lstParametersIn.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          lstParametersIn.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstParametersIn.Count > 0 Then
        strSQL &= " WHERE " & Join(lstParametersIn.ToArray(), " AND ")
      End If

      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        scCommand.Parameters.AddRange(aspParams)

        Using daAdapter As New SqlDataAdapter(scCommand)
          GetRecordLike = New clsDsProductBarcodes
          daAdapter.Fill(GetRecordLike, "ProductBarcodes")
        End Using 'daAdapter
      End Using 'scCommand

    Catch e As Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbProductBarcodes.GetRecord: " & _
            "Error retrieving data from table ""ProductBarcodes"": " & e.Message, e)
    End Try
  End Function 'GetRecordLike

  ''' <summary>
  ''' Fills a DataSet with records from the "ProductBarcodes" table in the database
  ''' 
  ''' This DataSet only contains a single table.
  ''' 
  ''' </summary>
  Friend Overloads Shared Sub Fill(dsDataSet As DataSet)

    ' Unlike the Get* functions, this sub takes no connection or transaction, so it cannot see
    ' uncommitted changes made in a caller's transaction.
    Try
      Dim strSQL As String
      strSQL = _
            "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] " & _
            "FROM [ProductBarcodes]"

      ' A new connection per call; End Using closes it even when Fill throws, so no connection
      ' stays open on error.
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30

          Using daAdapter As New SqlDataAdapter(scCommand)
            ' Rows are added to the caller's "ProductBarcodes" table, which is created if it is
            ' missing. If that table has a primary key, rows with an existing key are refreshed
            ' rather than duplicated; without one, a second call appends a second copy of every
            ' row.
            daAdapter.Fill(dsDataSet, "ProductBarcodes")
          End Using 'daAdapter
        End Using 'scCommand
        ' Explicit close on the normal path; End Using would close the connection as well.
        scConnection.Close()

      End Using 'scConnection

    Catch e As Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbProductBarcodes.Fill: " & _
            "Error retrieving data from table ""ProductBarcodes"": " & e.Message, e)
    End Try
  End Sub 'Fill

  ''' <summary>
  ''' Fills a DataSet with records from the "ProductBarcodes" table in the database
  ''' 
  ''' This DataSet only contains a single table.
  ''' 
  ''' </summary>
  Friend Overloads Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String)

    ' Loads every row, ordered by the clause OrderByTerm builds from strOrderBy.
    Try
      Dim strSQL As String
      strSQL = _
            "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] " & _
            "FROM [ProductBarcodes] ORDER BY " & OrderByTerm(strOrderBy)
      ' Opened here and disposed at End Using, so each call costs one connection open.
      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30

          Using daAdapter As New SqlDataAdapter(scCommand)
            daAdapter.Fill(dsDataSet, "ProductBarcodes")
          End Using 'daAdapter
        End Using 'scCommand
        scConnection.Close()

      End Using 'scConnection

    Catch e As Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbProductBarcodes.Fill: " & _
            "Error retrieving data from table ""ProductBarcodes"": " & e.Message, e)
    End Try
  End Sub 'FillSort

  ''' <summary>
  ''' Fills a DataSet with records from the "ProductBarcodes" table in the database
  ''' 
  ''' This DataSet only contains a single table.
  ''' 
  ''' </summary>
  Friend Overloads Shared Sub Fill(dsDataSet As DataSet, _
        ParamArray aspParams() As SqlParameter)

    ' Equality filtering as in GetDataSet, but on a connection this sub opens itself.
    Try
      'Build string of field names
      Dim lstParametersIn As New Generic.List(Of String)
      Dim strSQL As String = _
            "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] " & _
            "FROM [ProductBarcodes]"

      'Add Parameter values
      Dim spParam As SqlParameter
      ' Each name must start with '@' and, once stripped of it, name a column.
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstParametersIn.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next

      If lstParametersIn.Count > 0 Then
        ' Conditions are joined with AND, so every parameter narrows the result.
        strSQL &= " WHERE " & Join(lstParametersIn.ToArray(), " AND ")
      End If

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        ' No transaction is passed, so the command runs on its own connection outside any caller
        ' transaction.
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30

          ' The caller's parameter objects are attached to this command; their names must match
          ' the placeholders in strSQL.
          scCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(scCommand)
            daAdapter.Fill(dsDataSet, "ProductBarcodes")
          End Using 'daAdapter
        End Using 'scCommand
        scConnection.Close()

      End Using 'scConnection

    Catch e As Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbProductBarcodes.Fill: " & _
            "Error retrieving data from table ""ProductBarcodes"": " & e.Message, e)
    End Try
  End Sub 'Fill

  ''' <summary>
  ''' Fills a DataSet with records from the "ProductBarcodes" table in the database
  ''' 
  ''' This DataSet only contains a single table.
  ''' 
  ''' </summary>
  Friend Overloads Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, _
        ParamArray aspParams() As SqlParameter)

    ' Equality filter plus ordering, on a connection owned by this call.
    Try
      'Build string of field names
      Dim lstParametersIn As New Generic.List(Of String)
      Dim strSQL As String = _
            "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] " & _
            "FROM [ProductBarcodes]"

      'Add Parameter values
      Dim spParam As SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstParametersIn.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next

      If lstParametersIn.Count > 0 Then
        strSQL &= " WHERE " & Join(lstParametersIn.ToArray(), " AND ")
      End If
      ' Appended after the WHERE so the statement stays valid whether or not any filter was added.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30

          scCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(scCommand)
            daAdapter.Fill(dsDataSet, "ProductBarcodes")
          End Using 'daAdapter
        End Using 'scCommand
        scConnection.Close()

      End Using 'scConnection

    Catch e As Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbProductBarcodes.Fill: " & _
            "Error retrieving data from table ""ProductBarcodes"": " & e.Message, e)
    End Try
  End Sub 'FillSort

  ''' <summary>
  ''' Fills a DataSet with records from the "ProductBarcodes" table in the database
  ''' 
  ''' This DataSet only contains a single table.
  ''' 
  ''' </summary>
  Friend Overloads Shared Sub FillLike(dsDataSet As DataSet, _
        ParamArray aspParams() As SqlParameter)

    ' Filters with LIKE for string values and = otherwise, loading into the caller's DataSet.
    Try
      'Build string of field names
      Dim lstParametersIn As New Generic.List(Of String)
      Dim strSQL As String = _
            "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] " & _
            "FROM [ProductBarcodes]"

      'Add Parameter values
      Dim spParam As SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The type of Value decides the operator per parameter, so a mix of string and numeric
        ' parameters gives mixed LIKE and = conditions.
        If TypeOf (spParam.Value) Is String Then
          lstParametersIn.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          lstParametersIn.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstParametersIn.Count > 0 Then
        strSQL &= " WHERE " & Join(lstParametersIn.ToArray(), " AND ")
      End If

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30

          scCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(scCommand)
            daAdapter.Fill(dsDataSet, "ProductBarcodes")
          End Using 'daAdapter
        End Using 'scCommand
        scConnection.Close()

      End Using 'scConnection

    Catch e As Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbProductBarcodes.Fill: " & _
            "Error retrieving data from table ""ProductBarcodes"": " & e.Message, e)
    End Try
  End Sub 'FillLike

  ''' <summary>
  ''' Fills a DataSet with records from the "ProductBarcodes" table in the database
  ''' 
  ''' This DataSet only contains a single table.
  ''' 
  ''' </summary>
  Friend Overloads Shared Sub FillLikeSort(dsDataSet As DataSet, strOrderBy As String, _
        ParamArray aspParams() As SqlParameter)

    ' The most general Fill: LIKE/equality filtering followed by ordering.
    Try
      'Build string of field names
      Dim lstParametersIn As New Generic.List(Of String)
      Dim strSQL As String = _
            "SELECT [fldProductCode], [fldProductAltBarcodes], [fldProductAltSupplier], [fldProductAltSupplierCode] " & _
            "FROM [ProductBarcodes]"

      'Add Parameter values
      Dim spParam As SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' String values need their own wildcards for LIKE to match more than an exact value.
        If TypeOf (spParam.Value) Is String Then
          lstParametersIn.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          lstParametersIn.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstParametersIn.Count > 0 Then
        strSQL &= " WHERE " & Join(lstParametersIn.ToArray(), " AND ")
      End If
      ' The ORDER BY sets the order in which rows reach the DataTable on the first load.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30

          scCommand.Parameters.AddRange(aspParams)

          Using daAdapter As New SqlDataAdapter(scCommand)
            ' The table name must stay "ProductBarcodes" so the rows land in the same table the
            ' other Fill subs use.
            daAdapter.Fill(dsDataSet, "ProductBarcodes")
          End Using 'daAdapter
        End Using 'scCommand
        scConnection.Close()

      End Using 'scConnection

    Catch e As Threading.ThreadAbortException
      Throw
    Catch e As Exception
      Throw New ApplicationException("clsDbProductBarcodes.Fill: " & _
            "Error retrieving data from table ""ProductBarcodes"": " & e.Message, e)
    End Try
  End Sub 'FillLikeSort

End Class 'clsDbProductBarcodes
