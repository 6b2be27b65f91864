Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbStockTake

  ''' <summary>
  ''' Returns a typed DataTable containing records from "StockTake" matching the specified criteria. <para>
  ''' If aspParams is missing or empty all records will be returned. </para>
  ''' </summary>
  ''' <param name="scConnection">A valid open SqlConnection</param>
  ''' <param name="stTransaction">An SqlTransaction or Nothing</param>
  ''' <param name="aspParams">One or more SqlParameters to filter the query or none for all records</param>
  ''' <returns>A typed DataTable</returns>
  ''' <remarks>
  ''' SqlParameter names must match the corresponding field name in the table. Only equality tests are possible.
  ''' </remarks>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtStockTake
    ' Shared and stateless: each call builds its own SQL text, command and adapter, so calls share
    ' only the connection, transaction and parameter objects the caller passes in. Any failure
    ' other than a thread abort leaves as an ApplicationException wrapping the original.
    Try

      Dim strSQL As String
      ' Holds one "[column] = @name" fragment per parameter, in the order the parameters were
      ' passed.
      Dim aryLstParamsFilter As New List(Of String)

      strSQL = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

      'Construct the filter prameters and append to the end of the SELECT statemen
      For Each paramSQL As SqlClient.SqlParameter In aspParams
        'Add a param=value to the list to be applied as filters in the WHERE Clause
        If Not paramSQL.ParameterName.StartsWith("@") Then
          ' This throw is inside the Try, so the caller receives it wrapped by the catch below,
          ' with the method prefix in front of this message. No command exists yet, so nothing has
          ' reached the database.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramSQL.ParameterName)
        End If
        ' Trim removes every leading and trailing '@', so "@fldStockTakeGrade" becomes
        ' "[fldStockTakeGrade] = @fldStockTakeGrade". The parameter name doubles as the column
        ' name, so a name that is not a StockTake column fails only when SQL Server compiles the
        ' statement.
        aryLstParamsFilter.Add("[" & paramSQL.ParameterName.Trim("@"c) & "] = " & paramSQL.ParameterName)
      Next
      'Add the filter paramters if any exist.
      If aryLstParamsFilter.Count > 0 Then
        ' Two parameters give " WHERE [fldStockTakeGrade] = @fldStockTakeGrade AND
        ' [fldStockTakeLocationID] = @fldStockTakeLocationID". With no arguments the ParamArray is
        ' an empty array, so the loop adds nothing and every row is returned. An explicit Nothing
        ' in place of the array makes the For Each throw, and that error is wrapped below.
        strSQL &= " WHERE " & Join(aryLstParamsFilter.ToArray, " AND ")
      End If

      'Perform the query and return the typed data table
      Using sqlCmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        ' The command is enlisted in stTransaction. SqlClient refuses to run a command on a
        ' connection with a pending transaction unless the command carries that transaction. A
        ' query running past 30 seconds fails with a timeout SqlException, which is wrapped below.
        sqlCmdSelect.CommandTimeout = 30 'SECONDS
        'Add the parameters to the query
        sqlCmdSelect.Parameters.AddRange(aspParams)
        ' AddRange above attaches the caller's SqlParameter objects to this command. A
        ' SqlParameter already in another command's collection is rejected with an
        ' ArgumentException, so each call needs parameter objects not attached elsewhere.
        Using sdaDAdapt As New SqlDataAdapter(sqlCmdSelect)
          'Create and fill the resulting datatable
          Dim dt As New clsDtStockTake
          ' Result columns fill the typed table's columns of the same names. No matching rows
          ' gives an empty table, not Nothing. The connection and transaction belong to the caller
          ' and are left open and uncommitted.
          sdaDAdapt.Fill(dt)
          ' Returning inside the Using blocks disposes the adapter and command after the table is
          ' handed back. The filled DataTable does not depend on either.
          Return dt
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Rethrown untouched so a thread abort is not turned into the ApplicationException below.
      Throw
    Catch ex As Exception
      ' Callers see only ApplicationException. The original SqlException, with its error number,
      ' is in InnerException.
      Throw New ApplicationException("clsDbStockTake.GetDataTable: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataTable containing records from "StockTake" matching the specified criteria. <para>
  ''' If aspParams is missing or empty all records will be returned. </para>
  ''' </summary>
  ''' <param name="strOrderBy">The text to use for the ORDER BY clause</param>
  ''' <param name="scConnection">A valid open SqlConnection</param>
  ''' <param name="stTransaction">An SqlTransaction or Nothing</param>
  ''' <param name="aspParams">One or more SqlParameters to filter the query or none for all records</param>
  ''' <returns>A typed DataTable</returns>
  ''' <remarks>
  ''' SqlParameter names must match the corresponding field name in the table. Only equality tests are possible.
  ''' </remarks>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtStockTake
    ' The filter is built the same way as in GetDataTable, then strOrderBy is appended verbatim
    ' after " ORDER BY ", for example "[fldStockTakeDate] DESC, [fldStockTakeID]".
    Try

      Dim strSQL As String
      Dim aryLstParamsFilter As New List(Of String)
      strSQL = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

      'Construct the filter prameters and append to the end of the SELECT statemen
      For Each paramSQL As SqlClient.SqlParameter In aspParams
        'Add a param=value to the list to be applied as filters in the WHERE Clause
        If Not paramSQL.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramSQL.ParameterName)
        End If
        aryLstParamsFilter.Add("[" & paramSQL.ParameterName.Trim("@"c) & "] = " & paramSQL.ParameterName)
      Next
      'Add the filter paramters if any exist.
      If aryLstParamsFilter.Count > 0 Then
        ' The WHERE clause has to be added before the ORDER BY below, because SQL Server requires
        ' ORDER BY to come last. An empty strOrderBy leaves the rows unsorted; an invalid one makes
        ' SQL Server reject the whole statement, and the error arrives wrapped.
        strSQL &= " WHERE " & Join(aryLstParamsFilter.ToArray, " AND ")
      End If
      'Add the ORDER BY
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      'Perform the query and return the typed data table
      Using sqlCmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmdSelect.CommandTimeout = 30 'SECONDS
        'Add the parameters to the query
        sqlCmdSelect.Parameters.AddRange(aspParams)
        Using sdaDAdapt As New SqlDataAdapter(sqlCmdSelect)
          'Create and fill the resulting datatable
          Dim dt As New clsDtStockTake
          sdaDAdapt.Fill(dt)
          Return dt
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbStockTake.GetDataTable: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataTable containing records from "StockTake" matching the specified criteria.
  ''' All parameters except for strings are used as Equality tests while all
  ''' string parameters are tested using Like. <para>
  ''' If aspParams is missing or empty all records will be returned. </para>
  ''' </summary>
  ''' <param name="scConnection">A valid open SqlConnection</param>
  ''' <param name="stTransaction">An SqlTransaction or Nothing</param>
  ''' <param name="aspParams">One or more SqlParameters to filter the query or none for all records</param>
  ''' <returns>A typed DataTable</returns>
  ''' <remarks>
  ''' SqlParameter names must match the corresponding field name in the table.
  ''' </remarks>
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtStockTake
    ' A parameter whose Value is a String is tested with LIKE, and any other value with =. The
    ' caller puts the wildcards in the value: "AB%" matches values starting with AB, while a
    ' string with no % or _ matches only that text.
    Try

      Dim strSQL As String
      Dim aryLstParamsFilter As New List(Of String)

      strSQL = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

      'Construct the filter prameters and append to the end of the SELECT statemen
      For Each paramSQL As SqlClient.SqlParameter In aspParams
        'Add a param=value to the list to be applied as filters in the WHERE Clause
        If Not paramSQL.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramSQL.ParameterName)
        End If
        ' The test looks at the runtime type of Value, not at DbType. A string column filtered
        ' with a non-string value, or with DBNull.Value, falls through to equality. Equality
        ' against DBNull matches no rows under SQL Server's default ANSI_NULLS setting.
        If TypeOf paramSQL.Value Is String Then
          ' For "@fldStockTakeProductCode" with Value "AB%" this adds "[fldStockTakeProductCode]
          ' LIKE @fldStockTakeProductCode".
          aryLstParamsFilter.Add("[" & paramSQL.ParameterName.Trim("@"c) & "] LIKE " & paramSQL.ParameterName)
        Else
          aryLstParamsFilter.Add("[" & paramSQL.ParameterName.Trim("@"c) & "] = " & paramSQL.ParameterName)
        End If
      Next
      'Add the filter paramters if any exist.
      If aryLstParamsFilter.Count > 0 Then
        strSQL &= " WHERE " & Join(aryLstParamsFilter.ToArray, " AND ")
      End If

      'Perform the query and return the typed data table
      Using sqlCmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmdSelect.CommandTimeout = 30 'SECONDS
        'Add the parameters to the query
        sqlCmdSelect.Parameters.AddRange(aspParams)
        Using sdaDAdapt As New SqlDataAdapter(sqlCmdSelect)
          'Create and fill the resulting datatable
          Dim dt As New clsDtStockTake
          sdaDAdapt.Fill(dt)
          Return dt
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbStockTake.GetDataTable: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataTable containing records from "StockTake" matching the
  ''' specified criteria. All parameters except for strings are used as Equality tests
  ''' while all string parameters are tested using Like. <para>
  ''' If aspParams is missing or empty all records will be returned. </para>
  ''' </summary>
  ''' <param name="strOrderBy">The text to use for the ORDER BY clause</param>
  ''' <param name="scConnection">A valid open SqlConnection</param>
  ''' <param name="stTransaction">An SqlTransaction or Nothing</param>
  ''' <param name="aspParams">One or more SqlParameters to filter the query or none for all records</param>
  ''' <returns>A typed DataTable</returns>
  ''' <remarks>
  ''' SqlParameter names must match the corresponding field name in the table.
  ''' </remarks>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtStockTake
    ' Combines the LIKE-or-equality filter of GetDataTableLike with the verbatim ORDER BY of
    ' GetDataTableSort.
    Try

      Dim strSQL As String
      Dim aryLstParamsFilter As New List(Of String)
      strSQL = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

      'Construct the filter prameters and append to the end of the SELECT statemen
      For Each paramSQL As SqlClient.SqlParameter In aspParams
        'Add a param=value to the list to be applied as filters in the WHERE Clause
        If Not paramSQL.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramSQL.ParameterName)
        End If
        ' As in GetDataTableLike, only a String Value switches the test to LIKE.
        If TypeOf paramSQL.Value Is String Then
          aryLstParamsFilter.Add("[" & paramSQL.ParameterName.Trim("@"c) & "] LIKE " & paramSQL.ParameterName)
        Else
          aryLstParamsFilter.Add("[" & paramSQL.ParameterName.Trim("@"c) & "] = " & paramSQL.ParameterName)
        End If
      Next
      'Add the filter paramters if any exist.
      If aryLstParamsFilter.Count > 0 Then
        ' The WHERE clause must precede the ORDER BY appended next.
        strSQL &= " WHERE " & Join(aryLstParamsFilter.ToArray, " AND ")
      End If
      'Add the ORDER BY
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      'Perform the query and return the typed data table
      Using sqlCmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmdSelect.CommandTimeout = 30 'SECONDS
        'Add the parameters to the query
        sqlCmdSelect.Parameters.AddRange(aspParams)
        Using sdaDAdapt As New SqlDataAdapter(sqlCmdSelect)
          'Create and fill the resulting datatable
          Dim dt As New clsDtStockTake
          sdaDAdapt.Fill(dt)
          Return dt
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbStockTake.GetDataTable: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataTable containing records from "StockTake" matching the
  ''' specified key value.
  ''' </summary>
  ''' <param name="scConnection">A valid open SqlConnection</param>
  ''' <param name="stTransaction">An SqlTransaction or Nothing</param>
  ''' <param name="lngfldStockTakeID">Long value</param>
  ''' <returns>A typed DataTable</returns>
  ''' <remarks>
  ''' Only equality tests are possible.
  ''' </remarks>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldStockTakeID As Long) As clsDtStockTake
    ' Looks up rows by fldStockTakeID. When no record has that ID the result is an empty table,
    ' not an error.
    Try

      Dim strSQL As String

      ' The ID is sent as the @fldStockTakeID parameter rather than written into the text. That
      ' placeholder name must match the one added below.
      strSQL = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] WHERE [fldStockTakeID] = @fldStockTakeID"

      'Perform the query and return the typed data table
      Using sqlCmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmdSelect.CommandTimeout = 30 'SECONDS
        'Add the parameters to the query
        sqlCmdSelect.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)
        ' AddWithValue with a Long infers SqlDbType.BigInt, so 42 is sent as a bigint parameter.
        Using sdaDAdapt As New SqlDataAdapter(sqlCmdSelect)
          'Create and fill the resulting datatable
          Dim dt As New clsDtStockTake
          sdaDAdapt.Fill(dt)
          Return dt
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbStockTake.GetDataTable: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataTable containing records from "StockTake" matching the
  ''' specified key value.
  ''' </summary>
  ''' <param name="strOrderBy">The text to use for the ORDER BY clause</param>
  ''' <param name="scConnection">A valid open SqlConnection</param>
  ''' <param name="stTransaction">An SqlTransaction or Nothing</param>
  ''' <param name="lngfldStockTakeID">Long value</param>
  ''' <returns>A typed DataTable</returns>
  ''' <remarks>
  ''' Only equality tests are possible.
  ''' </remarks>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldStockTakeID As Long) As clsDtStockTake
    ' The same ID lookup as the overload above, with strOrderBy appended. The ordering only
    ' matters when several rows share the ID.
    Try

      Dim strSQL As String

      ' strOrderBy follows the WHERE clause directly.
      strSQL = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] WHERE [fldStockTakeID] = @fldStockTakeID ORDER BY " & OrderByTerm(strOrderBy)

      'Perform the query and return the typed data table
      Using sqlCmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmdSelect.CommandTimeout = 30 'SECONDS
        'Add the parameters to the query
        sqlCmdSelect.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)
        Using sdaDAdapt As New SqlDataAdapter(sqlCmdSelect)
          'Create and fill the resulting datatable
          Dim dt As New clsDtStockTake
          sdaDAdapt.Fill(dt)
          Return dt
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbStockTake.GetDataTable: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
    End Try
  End Function


  ''' <summary>
  ''' Returns a typed DataSet containing records from "StockTake".
  ''' </summary>
  ''' <param name="scConnection">A valid open SqlConnection</param>
  ''' <param name="stTransaction">An SqlTransaction or Nothing</param>
  ''' <returns>A typed DataSet</returns>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsStockTake
    ' There is no filter, so every row of StockTake is read into a new typed DataSet.
    Try

      Dim strSQL As String

      strSQL = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"
      'Perform the query and return the typed DataSet
      Using sqlCmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmdSelect.CommandTimeout = 30 'SECONDS
        Using sdaDAdapt As New SqlDataAdapter(sqlCmdSelect)
          'Create and fill the resulting DataSet
          Dim ds As New clsDsStockTake()
          ' "StockTake" names the DataTable that receives the rows. If the typed DataSet already
          ' has a table of that name, that table is filled. Otherwise Fill adds a new table called
          ' StockTake.
          sdaDAdapt.Fill(ds, "StockTake")
          Return ds
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' As in the table methods, the original exception is kept in InnerException.
      Throw New ApplicationException("clsDbStockTake.GetDataSet: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataSet containing records from "StockTake".
  ''' </summary>
  ''' <param name="strOrderBy">The text to use for the ORDER BY clause</param>
  ''' <param name="scConnection">A valid open SqlConnection</param>
  ''' <param name="stTransaction">An SqlTransaction or Nothing</param>
  ''' <returns>A typed DataSet</returns>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsStockTake
    ' Every row of StockTake is read, ordered by strOrderBy, into a new typed DataSet.
    Try

      Dim strSQL As String

      ' strOrderBy is appended verbatim, for example "[fldStockTakeLocationID],
      ' [fldStockTakeDate]".
      strSQL = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake] ORDER BY " & OrderByTerm(strOrderBy)
      'Perform the query and return the typed DataSet
      Using sqlCmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmdSelect.CommandTimeout = 30 'SECONDS
        Using sdaDAdapt As New SqlDataAdapter(sqlCmdSelect)
          'Create and fill the resulting DataSet
          Dim ds As New clsDsStockTake()
          sdaDAdapt.Fill(ds, "StockTake")
          Return ds
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbStockTake.GetDataSet: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataSet containing records from "StockTake" matching the
  ''' specified criteria. <para>
  ''' If aspParams is missing or empty all records will be returned. </para>
  ''' </summary>
  ''' <param name="scConnection">A valid open SqlConnection</param>
  ''' <param name="stTransaction">An SqlTransaction or Nothing</param>
  ''' <param name="aspParams">One or more SqlParameters to filter the query or none for all records</param>
  ''' <returns>A typed DataSet</returns>
  ''' <remarks>
  ''' SqlParameter names must match the corresponding field name in the table. Only equality tests are possible.
  ''' </remarks>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsStockTake
    ' Builds the same equality WHERE clause as GetDataTable, but the rows land in the typed
    ' DataSet's StockTake table.
    Try

      Dim strSQL As String
      Dim aryLstParamsFilter As New List(Of String)

      strSQL = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

      'Construct the filter prameters and append to the end of the SELECT statemen
      For Each paramSQL As SqlClient.SqlParameter In aspParams
        'Add a param=value to the list to be applied as filters in the WHERE Clause
        If Not paramSQL.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramSQL.ParameterName)
        End If
        ' Each parameter adds "[name] = @name", with every '@' trimmed from both ends of the
        ' bracketed column name.
        aryLstParamsFilter.Add("[" & paramSQL.ParameterName.Trim("@"c) & "] = " & paramSQL.ParameterName)
      Next
      'Add the filter paramters if any exist.
      If aryLstParamsFilter.Count > 0 Then
        ' With no parameters there is no WHERE clause and every row is returned.
        strSQL &= " WHERE " & Join(aryLstParamsFilter.ToArray, " AND ")
      End If

      'Perform the query and return the typed DataSet
      Using sqlCmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmdSelect.CommandTimeout = 30 'SECONDS
        'Add the parameters to the query
        sqlCmdSelect.Parameters.AddRange(aspParams)
        Using sdaDAdapt As New SqlDataAdapter(sqlCmdSelect)
          'Create and fill the resulting DataSet
          Dim ds As New clsDsStockTake()
          ' Rows go into the table named "StockTake", as in GetDataSet.
          sdaDAdapt.Fill(ds, "StockTake")
          Return ds
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbStockTake.GetDataSet: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataSet containing records from "StockTake" matching the
  ''' specified criteria. <para>
  ''' If aspParams is missing or empty all records will be returned. </para>
  ''' </summary>
  ''' <param name="strOrderBy">The text to use for the ORDER BY clause</param>
  ''' <param name="scConnection">A valid open SqlConnection</param>
  ''' <param name="stTransaction">An SqlTransaction or Nothing</param>
  ''' <param name="aspParams">One or more SqlParameters to filter the query or none for all records</param>
  ''' <returns>A typed DataSet</returns>
  ''' <remarks>
  ''' SqlParameter names must match the corresponding field name in the table. Only equality tests are possible.
  ''' </remarks>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsStockTake
    ' Equality filtering as in GetDataSet, followed by the verbatim ORDER BY.
    Try

      Dim strSQL As String
      Dim aryLstParamsFilter As New List(Of String)
      strSQL = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

      'Construct the filter prameters and append to the end of the SELECT statemen
      For Each paramSQL As SqlClient.SqlParameter In aspParams
        'Add a param=value to the list to be applied as filters in the WHERE Clause
        If Not paramSQL.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramSQL.ParameterName)
        End If
        aryLstParamsFilter.Add("[" & paramSQL.ParameterName.Trim("@"c) & "] = " & paramSQL.ParameterName)
      Next
      'Add the filter paramters if any exist.
      If aryLstParamsFilter.Count > 0 Then
        ' The WHERE clause must come before the ORDER BY appended next.
        strSQL &= " WHERE " & Join(aryLstParamsFilter.ToArray, " AND ")
      End If
      'Add the ORDER BY
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      'Perform the query and return the typed DataSet
      Using sqlCmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmdSelect.CommandTimeout = 30 'SECONDS
        'Add the parameters to the query
        sqlCmdSelect.Parameters.AddRange(aspParams)
        Using sdaDAdapt As New SqlDataAdapter(sqlCmdSelect)
          'Create and fill the resulting DataSet
          Dim ds As New clsDsStockTake()
          sdaDAdapt.Fill(ds, "StockTake")
          Return ds
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbStockTake.GetDataSet: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataSet containing records from "StockTake" matching the
  ''' specified criteria. All parameters except for strings are used as Equality tests
  ''' while all string parameters are tested using Like. <para>
  ''' If aspParams is missing or empty all records will be returned. </para>
  ''' </summary>
  ''' <param name="scConnection">A valid open SqlConnection</param>
  ''' <param name="stTransaction">An SqlTransaction or Nothing</param>
  ''' <param name="aspParams">One or more SqlParameters to filter the query or none for all records</param>
  ''' <returns>A typed DataSet</returns>
  ''' <remarks>
  ''' SqlParameter names must match the corresponding field name in the table.
  ''' </remarks>
  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsStockTake
    ' Same LIKE-or-equality rule as GetDataTableLike, but the result is a typed DataSet.
    Try

      Dim strSQL As String
      Dim aryLstParamsFilter As New List(Of String)

      strSQL = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

      'Construct the filter prameters and append to the end of the SELECT statemen
      For Each paramSQL As SqlClient.SqlParameter In aspParams
        'Add a param=value to the list to be applied as filters in the WHERE Clause
        If Not paramSQL.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramSQL.ParameterName)
        End If
        ' Only a String Value switches the test to LIKE. A DBNull or numeric Value is compared
        ' with =.
        If TypeOf paramSQL.Value Is String Then
          aryLstParamsFilter.Add("[" & paramSQL.ParameterName.Trim("@"c) & "] LIKE " & paramSQL.ParameterName)
        Else
          aryLstParamsFilter.Add("[" & paramSQL.ParameterName.Trim("@"c) & "] = " & paramSQL.ParameterName)
        End If
      Next
      'Add the filter paramters if any exist.
      If aryLstParamsFilter.Count > 0 Then
        strSQL &= " WHERE " & Join(aryLstParamsFilter.ToArray, " AND ")
      End If

      'Perform the query and return the typed DataSet
      Using sqlCmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmdSelect.CommandTimeout = 30 'SECONDS
        'Add the parameters to the query
        sqlCmdSelect.Parameters.AddRange(aspParams)
        Using sdaDAdapt As New SqlDataAdapter(sqlCmdSelect)
          'Create and fill the resulting DataSet
          Dim ds As New clsDsStockTake()
          sdaDAdapt.Fill(ds, "StockTake")
          Return ds
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbStockTake.GetDataSet: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns a typed DataSet containing records from "StockTake" matching the
  ''' specified criteria. All parameters except for strings are used as Equality tests
  ''' while all string parameters are tested using Like. <para>
  ''' If aspParams is missing or empty all records will be returned. </para>
  ''' </summary>
  ''' <param name="strOrderBy">The text to use for the ORDER BY clause</param>
  ''' <param name="scConnection">A valid open SqlConnection</param>
  ''' <param name="stTransaction">An SqlTransaction or Nothing</param>
  ''' <param name="aspParams">One or more SqlParameters to filter the query or none for all records</param>
  ''' <returns>A typed DataSet</returns>
  ''' <remarks>
  ''' SqlParameter names must match the corresponding field name in the table.
  ''' </remarks>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsStockTake
    ' LIKE-or-equality filtering followed by the verbatim ORDER BY, filling the typed DataSet's
    ' StockTake table.
    Try

      Dim strSQL As String
      Dim aryLstParamsFilter As New List(Of String)
      strSQL = "SELECT [fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], [fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], [fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], [fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], [fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], [fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode] FROM [StockTake]"

      'Construct the filter prameters and append to the end of the SELECT statemen
      For Each paramSQL As SqlClient.SqlParameter In aspParams
        'Add a param=value to the list to be applied as filters in the WHERE Clause
        If Not paramSQL.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramSQL.ParameterName)
        End If
        ' Only a String Value switches the test to LIKE, and the wildcards come from the value
        ' itself.
        If TypeOf paramSQL.Value Is String Then
          aryLstParamsFilter.Add("[" & paramSQL.ParameterName.Trim("@"c) & "] LIKE " & paramSQL.ParameterName)
        Else
          aryLstParamsFilter.Add("[" & paramSQL.ParameterName.Trim("@"c) & "] = " & paramSQL.ParameterName)
        End If
      Next
      'Add the filter paramters if any exist.
      If aryLstParamsFilter.Count > 0 Then
        ' The WHERE clause must precede the ORDER BY appended next.
        strSQL &= " WHERE " & Join(aryLstParamsFilter.ToArray, " AND ")
      End If
      'Add the ORDER BY
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      'Perform the query and return the typed DataSet
      Using sqlCmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        sqlCmdSelect.CommandTimeout = 30 'SECONDS
        'Add the parameters to the query
        sqlCmdSelect.Parameters.AddRange(aspParams)
        Using sdaDAdapt As New SqlDataAdapter(sqlCmdSelect)
          'Create and fill the resulting DataSet
          Dim ds As New clsDsStockTake()
          sdaDAdapt.Fill(ds, "StockTake")
          Return ds
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbStockTake.GetDataSet: Error retrieving data from table ""StockTake"": " & ex.Message, ex)
    End Try
  End Function

End Class
