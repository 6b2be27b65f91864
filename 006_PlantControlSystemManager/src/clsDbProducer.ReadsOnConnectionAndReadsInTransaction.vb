' Reads rows of the Producer table into a clsDsProducer dataset, a clsDtProducer table or a single
' clsDrProducer row, always selecting the same fixed column list. Methods that take only a
' connection run outside any transaction, while those that take a SqlTransaction enlist their
' command in it. Filters come from one of two sources: a single producer ID bound as
' @fldProducerID, or a ParamArray of SqlParameters whose names, minus '@', become column tests
' joined with AND. The Like variants switch string-valued parameters to LIKE. The Sort variants
' first pass the caller's text through CheckOrderBy and then append OrderByTerm's result after
' ORDER BY. Each Get method wraps any failure except a thread abort in an ApplicationException
' that carries a label and the table name.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProducer

  ''' <summary>
  ''' Only a comma-separated list of column names, each optionally followed by ASC or DESC, passes.
  ''' A Nothing or empty value passes this check, and the caller then leaves the rows unsorted.
  ''' </summary>
  Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
    ' The Nothing test must come first, because Regex.IsMatch throws ArgumentNullException when
    ' its input is Nothing.
    If strOrderBy IsNot Nothing AndAlso
      Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
      ' Every shown caller runs this inside its Try block, so the caller receives this error
      ' wrapped in an ApplicationException rather than as a bare ArgumentException.
      Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
    End If
  End Sub

  ''' <summary>
  ''' Returns a new dataset holding the producer whose fldProducerID equals the argument. An unknown
  ''' ID is not an error; it gives a dataset with no matching rows.
  ''' </summary>
  Friend Shared Overloads Function GetDataSet(
  ByVal scConnection As SqlConnection,
  ByVal lngfldProducerID As Int64) As clsDsProducer

    Try
  Dim strSQL As String = _
  "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] " &
  "FROM [Producer] " &
  "WHERE [fldProducerID] = @fldProducerID"

  ' The connection is not opened here. SqlDataAdapter.Fill opens a closed connection for the read
  ' and closes it again, and it leaves an already open connection open.
  Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
  cmCommand.CommandTimeout = 30

  ' AddWithValue infers the SQL type from the Int64 argument, so the ID is sent as bigint.
  cmCommand.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)

  Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)

  Dim dsDataSet As clsDsProducer = New clsDsProducer()
  ' Rows go into the dataset table named "Producer", and Fill creates that table if the dataset
  ' lacks one.
  daAdapter.Fill(dsDataSet, "Producer")

  ' Returning from inside the Using blocks still disposes the adapter and the command. The dataset
  ' is declared outside them, so it survives and belongs to the caller.
  Return dsDataSet

  End Using
  End Using
    Catch ex As Threading.ThreadAbortException
    ' A thread abort is rethrown unchanged so that it is not wrapped like the other errors below.
    Throw
    Catch ex As Exception
      ' The original exception is kept as InnerException, so a SqlException's number and details
      ' stay reachable behind this message.
      Throw New ApplicationException("clsDbProducer.GetDataSet: " &
      "Error retrieving data from table ""Producer"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Runs the same ID query as GetDataSet, but appends a caller-chosen sort order after the WHERE
  ''' clause.
  ''' </summary>
  Friend Shared Overloads Function GetDataSetSort(
    ByVal strOrderBy As String, 
    ByVal scConnection As SqlConnection, 
    ByVal lngfldProducerID As Int64) As clsDsProducer
  Try
  ' This check must run before strOrderBy reaches the SQL text, because the sort text is
  ' concatenated into the statement rather than bound as a parameter.
  CheckOrderBy(strOrderBy)
  Dim strSQL As String = _
  "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] " &
  "FROM [Producer] " &
  "WHERE [fldProducerID] = @fldProducerID" & " ORDER BY " & OrderByTerm(strOrderBy)

  Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
  cmCommand.CommandTimeout = 30

  cmCommand.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)

  Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)

  Dim dsDataSet As clsDsProducer = New clsDsProducer()
  daAdapter.Fill(dsDataSet, "Producer")

  Return dsDataSet

  End Using
  End Using
    Catch ex As Threading.ThreadAbortException
    Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProducer.GetDataSet: " &
      "Error retrieving data from table ""Producer"": " & ex.Message, ex)
    End Try

  End Function

 ''' <summary>
 ''' Runs the same query and returns the same result as GetDataSet by ID; only the label in the
 ''' error message differs.
 ''' </summary>
 Friend Shared Overloads Function GetRecord(
  ByVal scConnection As SqlConnection,
  ByVal lngfldProducerID As Int64) As clsDsProducer


    Try
  Dim strSQL As String = _
  "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] " &
  "FROM [Producer] " &
  "WHERE [fldProducerID] = @fldProducerID"

  Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
  cmCommand.CommandTimeout = 30

  cmCommand.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)

  Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)

  Dim dsDataSet As clsDsProducer = New clsDsProducer()
  daAdapter.Fill(dsDataSet, "Producer")

  Return dsDataSet

  End Using
  End Using
    Catch ex As Threading.ThreadAbortException
    Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProducer.GetRecord: " &
      "Error retrieving data from table ""Producer"": " & ex.Message, ex)
    End Try

  End Function


 Friend Shared Overloads Function GetRecord(
  ByVal scConnection As SqlConnection,
  ByVal ParamArray aspParams As SqlParameter()) As clsDsProducer


    Try
  Dim strSQL As String
  Dim spParam As SqlParameter
  Dim lstWhere As List(Of String) = New List(Of String)
  strSQL = _
  "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] " & "FROM [Producer]"

  For Each spParam In aspParams
  ' A name without '@' stops the method before any SQL is sent. This exception is itself caught
  ' below and wrapped again in a second ApplicationException.
  If spParam.ParameterName.StartsWith("@") = False Then
  Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
  End If
  ' Trim strips '@' from both ends of the name, not only the leading one, and the remainder is
  ' used verbatim as the bracketed column name.
  lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
  Next

  ' With an empty ParamArray no WHERE clause is added, and every row of Producer is returned.
  If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

  Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
  cmCommand.CommandTimeout = 30

  ' The caller's own SqlParameter objects go into this command's collection, so their names must
  ' match the placeholders built above exactly.
  cmCommand.Parameters.AddRange(aspParams)

  Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)

  Dim dsDataSet As clsDsProducer = New clsDsProducer()
  daAdapter.Fill(dsDataSet, "Producer")

  Return dsDataSet

  End Using
  End Using
    Catch ex As Threading.ThreadAbortException
    Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProducer.GetRecord: " &
      "Error retrieving data from table ""Producer"": " & ex.Message, ex)
    End Try

  End Function


 Friend Shared Function GetRecordLike(
  ByVal scConnection As SqlConnection,
  ByVal ParamArray aspParams As SqlParameter()) As clsDsProducer


    Try
  Dim strSQL As String
  Dim spParam As SqlParameter
  Dim lstWhere As List(Of String) = New List(Of String)
  strSQL = _
  "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] " & "FROM [Producer]"

  For Each spParam In aspParams
  If spParam.ParameterName.StartsWith("@") = False Then
  Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
  End If
  ' The branch depends on the runtime type of Value, not on the parameter's SqlDbType. A String
  ' always takes LIKE, while a DBNull or numeric value takes =.
  If TypeOf spParam.Value Is String Then
  lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
  Else
  lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
  End If
  Next

  ' Both LIKE and = terms are joined with AND, so every condition must hold for a row to be
  ' returned.
  If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

  Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
  cmCommand.CommandTimeout = 30

  ' The names added here must match the placeholders written into the LIKE and = terms above.
  cmCommand.Parameters.AddRange(aspParams)

  Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)

  Dim dsDataSet As clsDsProducer = New clsDsProducer()
  daAdapter.Fill(dsDataSet, "Producer")

  Return dsDataSet

  End Using
  End Using
    Catch ex As Threading.ThreadAbortException
    Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProducer.GetRecord: " &
      "Error retrieving data from table ""Producer"": " & ex.Message, ex)
    End Try

  End Function

  'DataRow
  Friend Shared Overloads Function GetDataRow(
    ByVal scConnection As SqlConnection,
    ByVal stTransaction As SqlTransaction) As clsDrProducer

  ' Stays Nothing when the query returns no rows, and that Nothing is what the caller receives.
  Dim drDataRow As clsDrProducer = Nothing

  Try
  ' This query has no WHERE clause, so the whole Producer table is read and only its first row is
  ' returned.
  Dim strSQL As String = _
  "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] " & _
  "FROM [Producer]"

  ' The transaction must belong to scConnection and that connection must already be open.
  ' Otherwise SqlCommand refuses to execute, and the resulting error is wrapped below.
  Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
  cmCommand.CommandTimeout = 30

  Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)

  Using dtDataTable As clsDtProducer = New clsDtProducer()
  daAdapter.Fill(dtDataTable)

  ' Without ORDER BY the server decides which row comes first, so the order of the returned rows
  ' is not fixed.
  If dtDataTable.Rows.Count > 0 Then
  ' Only the first row is kept; any further rows are discarded.
  drDataRow = CType(dtDataTable.Rows(0), clsDrProducer)
  End If

  End Using

  End Using
  End Using
    Catch ex As Threading.ThreadAbortException
    Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProducer.GetDataRow: " &
      "Error retrieving data from table ""Producer"": " & ex.Message, ex)
    End Try

  ' This point is reached only when no exception escaped, so a Nothing result here means an empty
  ' result set.
  Return drDataRow

  End Function

  ''' <summary>
  ''' Builds the same equality filter as GetRecord's ParamArray overload, but runs inside the
  ''' caller's transaction and returns only the first matching row, or Nothing when no row matches.
  ''' </summary>
  Friend Shared Overloads Function GetDataRow(
      ByVal scConnection As SqlConnection,
      ByVal stTransaction As SqlTransaction, 
      ByVal ParamArray aspParams As SqlParameter()) As clsDrProducer

  Dim drDataRow As clsDrProducer = Nothing

  Try
  Dim strSQL As String
  Dim spParam As SqlParameter
  Dim lstWhere As List(Of String) = New List(Of String)
  strSQL = _
  "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] " & "FROM [Producer]"

  For Each spParam In aspParams
  If spParam.ParameterName.StartsWith("@") = False Then
  Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
  End If
  lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
  Next

  ' An empty ParamArray adds no filter, so this behaves like the transaction overload without
  ' parameters.
  If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

  Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
  cmCommand.CommandTimeout = 30

  cmCommand.Parameters.AddRange(aspParams)

  Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)

  Using dtDataTable As clsDtProducer = New clsDtProducer()
  daAdapter.Fill(dtDataTable)

  If dtDataTable.Rows.Count > 0 Then
  ' If several rows match, the one returned depends on server order, because the query has no
  ' ORDER BY.
  drDataRow = CType(dtDataTable.Rows(0), clsDrProducer)
  End If

  End Using

  End Using
  End Using
    Catch ex As Threading.ThreadAbortException
    Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProducer.GetDataRow: " &
      "Error retrieving data from table ""Producer"": " & ex.Message, ex)
    End Try

  Return drDataRow

  End Function

  ''' <summary>
  ''' Combines GetRecordLike's rule, LIKE for String values and = otherwise, with GetDataRow's
  ''' first-row-or-Nothing result inside the caller's transaction.
  ''' </summary>
  Friend Shared Function GetDataRowLike(
    ByVal scConnection As SqlConnection,
    ByVal stTransaction As SqlTransaction, 
    ByVal ParamArray aspParams As SqlParameter()) As clsDrProducer

  Dim drDataRow As clsDrProducer = Nothing

  Try
  Dim strSQL As String
  Dim spParam As SqlParameter
  Dim lstWhere As List(Of String) = New List(Of String)
  strSQL = _
  "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] " & "FROM [Producer]"

  For Each spParam In aspParams
  If spParam.ParameterName.StartsWith("@") = False Then
  Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
  End If
  ' As in GetRecordLike, a String value with no wildcard still goes through LIKE, so it acts as a
  ' plain match.
  If TypeOf spParam.Value Is String Then
  lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
  Else
  lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
  End If
  Next

  If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

  Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
  cmCommand.CommandTimeout = 30

  cmCommand.Parameters.AddRange(aspParams)

  Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)

  Using dtDataTable As clsDtProducer = New clsDtProducer()
  daAdapter.Fill(dtDataTable)

  If dtDataTable.Rows.Count > 0 Then
  ' Only the first of possibly many LIKE matches is returned.
  drDataRow = CType(dtDataTable.Rows(0), clsDrProducer)
  End If

  End Using

  End Using
  End Using
    Catch ex As Threading.ThreadAbortException
    Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProducer.GetDataRow: " &
      "Error retrieving data from table ""Producer"": " & ex.Message, ex)
    End Try

  Return drDataRow

  End Function

  Friend Shared Overloads Function GetDataRow(
    ByVal scConnection As SqlConnection,
    ByVal stTransaction As SqlTransaction,
    ByVal lngfldProducerID As Int64) As clsDrProducer

  ' Stays Nothing when no row has this ID.
  Dim drDataRow As clsDrProducer = Nothing

  Try
  Dim strSQL As String = _
  "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] " & _
  "FROM [Producer] " & _
  "WHERE [fldProducerID] = @fldProducerID"

  Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
  cmCommand.CommandTimeout = 30

  ' The ID is bound as bigint, just as in the connection-only overloads.
  cmCommand.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)

  Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)

  Using dtDataTable As clsDtProducer = New clsDtProducer()
  daAdapter.Fill(dtDataTable)

  If dtDataTable.Rows.Count > 0 Then
  ' Returns the first row carrying this ID.
  drDataRow = CType(dtDataTable.Rows(0), clsDrProducer)
  End If

  End Using

  End Using
  End Using
    Catch ex As Threading.ThreadAbortException
    Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProducer.GetDataRow: " &
      "Error retrieving data from table ""Producer"": " & ex.Message, ex)
    End Try

  Return drDataRow

  End Function

  'DataTable
    Friend Shared Function GetDataTable(
  ByVal scConnection As SqlConnection,
    ByVal stTransaction As SqlTransaction) As clsDtProducer

  ' Reads the whole Producer table inside the transaction, with no filter and no defined order.
  Try
  Dim strSQL As String =
  "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] " & _
  "FROM [Producer]"

  Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
  cmCommand.CommandTimeout = 30

  Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)

      Dim dtDataTable As clsDtProducer = New clsDtProducer()
  daAdapter.Fill(dtDataTable)

  ' The table is not in a Using block, so the caller owns it and is responsible for disposing it.
  Return dtDataTable

  End Using
  End Using
    Catch ex As Threading.ThreadAbortException
    Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProducer.GetDataTable: " &
      "Error retrieving data from table ""Producer"": " & ex.Message, ex)
    End Try

  End Function
    ''' <summary>
    ''' Reads the whole table like GetDataTable, ordered by the caller's validated sort text.
    ''' </summary>
    Friend Shared Function GetDataTableSort(
      ByVal strOrderBy As String,
       ByVal scConnection As SqlConnection,
    ByVal stTransaction As SqlTransaction) As clsDtProducer

  Try
  ' Validation happens before the SQL string exists, so rejected text is never concatenated into
  ' the statement.
  CheckOrderBy(strOrderBy)
  Dim strSQL As String =
  "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] " & _
  "FROM [Producer]" & " ORDER BY " & OrderByTerm(strOrderBy)

  Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
  cmCommand.CommandTimeout = 30

  Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)

      Dim dtDataTable As clsDtProducer = New clsDtProducer()
  ' Rows arrive in the order set by ORDER BY, because the adapter appends them to the table in the
  ' order they are read.
  daAdapter.Fill(dtDataTable)

  Return dtDataTable

  End Using
  End Using
    Catch ex As Threading.ThreadAbortException
    Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProducer.GetDataTable: " &
      "Error retrieving data from table ""Producer"": " & ex.Message, ex)
    End Try

  End Function


  ''' <summary>
  ''' Performs equality filtering as in GetDataRow's ParamArray overload, but returns every matching
  ''' row in a caller-owned table.
  ''' </summary>
  Friend Shared Function GetDataTable(
scConnection As SqlConnection,
stTransaction As SqlTransaction,
ParamArray aspParams As SqlParameter()) As clsDtProducer

    Try
  Dim strSQL As String
  Dim spParam As SqlParameter
  Dim lstWhere As List(Of String) = New List(Of String)
  strSQL = _
  "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] " & "FROM [Producer]"

  For Each spParam In aspParams
  If spParam.ParameterName.StartsWith("@") = False Then
  Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
  End If
  lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
  Next

  ' With no parameters the result is the same as the parameterless GetDataTable.
  If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

  Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
      cmCommand.CommandTimeout = 30

      cmCommand.Parameters.AddRange(aspParams)

      Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)

          Dim dtDataTable As clsDtProducer = New clsDtProducer()
          daAdapter.Fill(dtDataTable)

          ' An empty table, not Nothing, is returned when no row matches.
          Return dtDataTable

      End Using
  End Using
    Catch ex As Threading.ThreadAbortException
    Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProducer.GetDataTable: " &
      "Error retrieving data from table ""Producer"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Performs the same equality filtering as the ParamArray GetDataTable, followed by a
  ''' caller-chosen sort.
  ''' </summary>
  Friend Shared Function GetDataTableSort(
  ByVal strOrderBy as String,
         ByVal scConnection As SqlConnection,
    ByVal stTransaction As SqlTransaction,
ParamArray aspParams As SqlParameter()) As clsDtProducer

    Try
  ' This check runs before the loop, so a bad sort text is rejected even when the parameter names
  ' are valid.
  CheckOrderBy(strOrderBy)
  Dim strSQL As String
  Dim spParam As SqlParameter
  Dim lstWhere As List(Of String) = New List(Of String)
  strSQL = _
  "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] " & "FROM [Producer]"

  For Each spParam In aspParams
  If spParam.ParameterName.StartsWith("@") = False Then
  Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
  End If
  lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
  Next

  If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

  ' ORDER BY must follow WHERE, so it is appended only after the filter. For a single parameter
  ' @fldProducerState, the text ends with WHERE [fldProducerState] = @fldProducerState ORDER BY
  ' and then OrderByTerm's output.
  strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)
  Using cmCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
      cmCommand.CommandTimeout = 30

      cmCommand.Parameters.AddRange(aspParams)

      Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmCommand)

          Dim dtDataTable As clsDtProducer = New clsDtProducer()
          daAdapter.Fill(dtDataTable)

          ' The returned table belongs to the caller; only the command and the adapter are
          ' disposed on return.
          Return dtDataTable

      End Using
  End Using
    Catch ex As Threading.ThreadAbortException
    Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbProducer.GetDataTable: " &
      "Error retrieving data from table ""Producer"": " & ex.Message, ex)
    End Try

  End Function
End Class
