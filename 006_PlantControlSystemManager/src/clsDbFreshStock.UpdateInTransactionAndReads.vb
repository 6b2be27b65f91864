' Reads and updates rows of the FreshStock table through ADO.NET, as part of the shared
' data-access class for that table. Update runs on a connection and transaction the caller has
' already opened. Every read opens its own connection from
' modGlobals.Connection.PcsConnectionString, selects the same eight columns into a clsDtFreshStock
' or clsDsFreshStock, and closes the connection. Filters come from caller-supplied SqlParameters:
' each parameter name, minus its leading '@', becomes a column name, so each name must match a
' FreshStock column. The sorted variants first pass their ORDER BY text through
' CheckOrderByClause, and each method rethrows any failure except a thread abort as an
' ApplicationException that carries the original as InnerException.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbFreshStock

  ''' <summary>
  ''' Accepts only a comma-separated list of column names, each optionally followed by ASC or DESC.
  ''' Nothing returns without any check. A list such as "[fldFreshStockDateTime] DESC,
  ''' [fldFreshStockID]" passes.
  ''' </summary>
  Private Shared Sub CheckOrderByClause(ByVal strOrderBy As String)
    ' Rejects ORDER BY text other than column names and sort directions.
    If strOrderBy Is Nothing Then Return
    ' The text is tested as given, with no trimming. Every caller runs this check inside its own
    ' Try, so a rejection thrown here reaches the caller's caller wrapped a second time under that
    ' method's name.
    If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
      Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
    End If
  End Sub

  ''' <summary>
  ''' Builds the SET list from the parameters themselves and runs it on the caller's open
  ''' connection, inside stTransaction when one is given. It neither opens nor closes the connection
  ''' and leaves commit or rollback to the caller.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldFreshStockID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    ' Creates and executes a Sql Non-Query command.
    '/ <param name="scConnection">An OPENED SqlClient.SqlConnection object.</param>
    '/ <param name="stTransaction">A SqlClient.SqlTransaction object, possibly NULL.</param>

    Dim strSql As String
    ' Holds one "[column] = @name" assignment per parameter, in the order the caller passed them.
    Dim lstrCols As New List(Of String)

    Try

      ' Every name is checked before any SQL is built, so one bad name stops the update before
      ' anything reaches the server.
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' TrimStart removes only the leading '@' characters, so "@fldFreshStockQuantity" becomes
          ' "[fldFreshStockQuantity] = @fldFreshStockQuantity".
          lstrCols.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      ' With no parameters the SET list is empty and the statement is not valid SQL. The server's
      ' error then comes back wrapped by the catch below.
      strSql = "UPDATE [FreshStock] SET " & String.Join(", ", lstrCols.ToArray) & " WHERE [fldFreshStockID] = @fldFreshStockID"
      ' The transaction is handed to the command because SqlClient refuses to run a command
      ' without it on a connection that has a pending transaction.
      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        ' Timeout in seconds.
        scCommand.CommandTimeout = 30

        ' Add primary key parameter
        scCommand.Parameters.Add("@fldFreshStockID", SqlDbType.BigInt).Value = lngfldFreshStockID

        ' The caller's parameter objects are moved into this command's collection. An SqlParameter
        ' can belong to only one collection at a time, so each call needs fresh parameter objects.
        scCommand.Parameters.AddRange(aspParams)
        ' The affected-row count is discarded, so an ID that matches no row completes without
        ' error.
        scCommand.ExecuteNonQuery()
      End Using

    Catch Exp As Threading.ThreadAbortException
      ' Thread aborts are rethrown unchanged rather than wrapped, so the runtime's abort handling
      ' still sees the original exception type.
      Throw

    Catch Exp As Exception
      ' Wraps every other failure, including the name check above, with the method name and keeps
      ' the original as InnerException.
      Throw New ApplicationException("clsDbFreshStock.Update: Error updating record in table ""FreshStock"": " & Exp.Message, Exp)

    End Try
  End Sub

  ''' <summary>
  ''' Reads the whole table but keeps only the first row. No ORDER BY is given, so which row comes
  ''' first is up to the server. Returns Nothing for an empty table.
  ''' </summary>
  Friend Shared Function GetDataRow() As PlantControlSystemManager.clsDbFreshStock.clsDrFreshStock
    ' Populates a data table with records from the "FreshStock" table.

    Dim strSql As String
    ' Stays Nothing unless the fill returns at least one row.
    Dim drFreshStock As clsDrFreshStock = Nothing

    Try
      strSql = "SELECT" _
                  & " [fldFreshStockID]" _
                  & ", [fldFreshStockQuantity]" _
                  & ", [fldFreshStockDateTime]" _
                  & ", [fldOperatorCode]" _
                  & ", [fldFreshStockState]" _
                  & ", [fldFreshStockBarcode]" _
                  & ", [fldFreshStockTypeID]" _
                  & ", [fldProductCode]" _
                  & " FROM [FreshStock]"

      ' A new connection per call, separate from any connection or transaction a caller is using
      ' with Update.
      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
            ' The DirectCast below relies on clsDtFreshStock creating its rows as clsDrFreshStock.
            Using dtFreshStock As New clsDtFreshStock
              daDataAdapter.Fill(dtFreshStock)

              If dtFreshStock.Rows.Count > 0 Then drFreshStock = DirectCast(dtFreshStock.Rows(0), clsDrFreshStock)

            End Using
          End Using
        End Using
        ' Closes explicitly on success. On an exception, the Using block still disposes the
        ' connection, which closes it.
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw

    Catch Exp As Exception
      Throw New ApplicationException("clsDbFreshStock.GetDataRow: Error retrieving data from table ""FreshStock"": " & Exp.Message, Exp)

    End Try

    ' Nothing tells the caller that no row was found.
    Return drFreshStock
  End Function

  ''' <summary>
  ''' Returns the first row where every parameter's column equals its value, or Nothing when none
  ''' match.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As PlantControlSystemManager.clsDbFreshStock.clsDrFreshStock
    ' Populates a data table with records from the "FreshStock" table.

    Dim strSql As String
    Dim drFreshStock As clsDrFreshStock = Nothing

    Try
      ' Collects one equality condition per parameter; these are later joined with AND.
      Dim lstrCols As New List(Of String)
      strSql = "SELECT" _
                & " [fldFreshStockID]" _
                & ", [fldFreshStockQuantity]" _
                & ", [fldFreshStockDateTime]" _
                & ", [fldOperatorCode]" _
                & ", [fldFreshStockState]" _
                & ", [fldFreshStockBarcode]" _
                & ", [fldFreshStockTypeID]" _
                & ", [fldProductCode]" _
                & " FROM [FreshStock]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' Trim strips '@' from both ends of the name. Because the name has already been checked
          ' to start with '@', this yields the bare column name.
          lstrCols.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      ' With no parameters no WHERE is added, and the result is the same as the parameterless
      ' GetDataRow. With @fldOperatorCode and @fldFreshStockState it appends "WHERE
      ' [fldOperatorCode] = @fldOperatorCode AND [fldFreshStockState] = @fldFreshStockState".
      If lstrCols.Count > 0 Then strSql &= " WHERE " & Join(lstrCols.ToArray(), " AND ")

      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          ' The parameters are bound by name to the placeholders just written into the WHERE text.
          scCommand.Parameters.AddRange(aspParams)

          Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
            Using dtFreshStock As New clsDtFreshStock
              daDataAdapter.Fill(dtFreshStock)

              ' Extra matches are read but dropped. Only row 0 is returned.
              If dtFreshStock.Rows.Count > 0 Then drFreshStock = DirectCast(dtFreshStock.Rows(0), clsDrFreshStock)

            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw

    Catch Exp As Exception
      Throw New ApplicationException("clsDbFreshStock.GetDataRow: Error retrieving data from table ""FreshStock"": " & Exp.Message, Exp)

    End Try

    Return drFreshStock
  End Function

  ''' <summary>
  ''' Like GetDataRow(params), except that a String value is matched with LIKE, so the caller
  ''' supplies any wildcards in the value itself.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As PlantControlSystemManager.clsDbFreshStock.clsDrFreshStock
    ' Populates a data table with records from the "FreshStock" table.

    Dim strSql As String
    Dim drFreshStock As clsDrFreshStock = Nothing

    Try
      Dim lstrCols As New List(Of String)
      strSql = "SELECT" _
                & " [fldFreshStockID]" _
                & ", [fldFreshStockQuantity]" _
                & ", [fldFreshStockDateTime]" _
                & ", [fldOperatorCode]" _
                & ", [fldFreshStockState]" _
                & ", [fldFreshStockBarcode]" _
                & ", [fldFreshStockTypeID]" _
                & ", [fldProductCode]" _
                & " FROM [FreshStock]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' The choice depends on the runtime type of Value, not on SqlDbType. A value of "12%" on
          ' @fldFreshStockBarcode gives "[fldFreshStockBarcode] LIKE @fldFreshStockBarcode", which
          ' matches barcodes that start with 12.
          If TypeOf spParam.Value Is String Then
            lstrCols.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
          Else
            ' Non-string values, such as a Long ID or a DateTime, keep an exact equality test.
            lstrCols.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
          End If

        End If
      Next
      ' Conditions are ANDed, so every parameter must match. With no parameters the whole table is
      ' read.
      If lstrCols.Count > 0 Then strSql &= " WHERE " & Join(lstrCols.ToArray(), " AND ")

      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          scCommand.Parameters.AddRange(aspParams)

          Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
            Using dtFreshStock As New clsDtFreshStock
              daDataAdapter.Fill(dtFreshStock)

              If dtFreshStock.Rows.Count > 0 Then drFreshStock = DirectCast(dtFreshStock.Rows(0), clsDrFreshStock)

            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw

    Catch Exp As Exception
      Throw New ApplicationException("clsDbFreshStock.GetDataRow: Error retrieving data from table ""FreshStock"": " & Exp.Message, Exp)

    End Try

    Return drFreshStock
  End Function

  ''' <summary>
  ''' Fetches by ID. Returns the first row whose fldFreshStockID equals the argument, or Nothing.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal lngfldFreshStockID As Long) As PlantControlSystemManager.clsDbFreshStock.clsDrFreshStock
    ' Populates a data table with records from the "FreshStock" table.

    Dim strSql As String
    Dim drFreshStock As clsDrFreshStock = Nothing

    Try
      strSql = "SELECT" _
                  & " [fldFreshStockID]" _
                  & ", [fldFreshStockQuantity]" _
                  & ", [fldFreshStockDateTime]" _
                  & ", [fldOperatorCode]" _
                  & ", [fldFreshStockState]" _
                  & ", [fldFreshStockBarcode]" _
                  & ", [fldFreshStockTypeID]" _
                  & ", [fldProductCode]" _
                  & " FROM [FreshStock]" _
                  & " WHERE" _
                      & " [fldFreshStockID] = @fldFreshStockID"

      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          ' AddWithValue infers the SQL type from the Long argument, which maps to bigint.
          scCommand.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)

          Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
            Using dtFreshStock As New clsDtFreshStock
              daDataAdapter.Fill(dtFreshStock)

              If dtFreshStock.Rows.Count > 0 Then drFreshStock = DirectCast(dtFreshStock.Rows(0), clsDrFreshStock)

            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw

    Catch Exp As Exception
      Throw New ApplicationException("clsDbFreshStock.GetDataRow: Error retrieving data from table ""FreshStock"": " & Exp.Message, Exp)

    End Try

    Return drFreshStock
  End Function


  ''' <summary>
  ''' Returns every row of the table. When the table is empty it returns an empty clsDtFreshStock,
  ''' not Nothing.
  ''' </summary>
  Friend Shared Function GetDataTable() As PlantControlSystemManager.clsDbFreshStock.clsDtFreshStock
    ' Populates a data table with records from the "FreshStock" table.

    Dim strSql As String
    Dim dtFreshStock As clsDtFreshStock

    Try
      strSql = "SELECT" _
                  & " [fldFreshStockID]" _
                  & ", [fldFreshStockQuantity]" _
                  & ", [fldFreshStockDateTime]" _
                  & ", [fldOperatorCode]" _
                  & ", [fldFreshStockState]" _
                  & ", [fldFreshStockBarcode]" _
                  & ", [fldFreshStockTypeID]" _
                  & ", [fldProductCode]" _
                  & " FROM [FreshStock]"

      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
            ' Not wrapped in Using, unlike the single-row reads, because the table itself is
            ' returned and the caller then owns it.
            dtFreshStock = New clsDtFreshStock
            daDataAdapter.Fill(dtFreshStock)

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw

    Catch Exp As Exception
      Throw New ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & Exp.Message, Exp)

    End Try

    Return dtFreshStock
  End Function

  ''' <summary>
  ''' Returns every row, ordered by the caller's ORDER BY text after that text passes
  ''' CheckOrderByClause.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As PlantControlSystemManager.clsDbFreshStock.clsDtFreshStock
    ' Populates a data table with records from the "FreshStock" table.

    Dim strSql As String
    Dim dtFreshStock As clsDtFreshStock

    Try
      ' Runs before the SQL is built, so rejected text throws before any connection is opened.
      CheckOrderByClause(strOrderBy)
      ' The ORDER BY is joined in as plain SQL text through OrderByTerm, because column names and
      ' sort directions cannot be sent as parameters.
      strSql = "SELECT" _
                  & " [fldFreshStockID]" _
                  & ", [fldFreshStockQuantity]" _
                  & ", [fldFreshStockDateTime]" _
                  & ", [fldOperatorCode]" _
                  & ", [fldFreshStockState]" _
                  & ", [fldFreshStockBarcode]" _
                  & ", [fldFreshStockTypeID]" _
                  & ", [fldProductCode]" _
                  & " FROM [FreshStock]" _
                  & " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
            dtFreshStock = New clsDtFreshStock
            daDataAdapter.Fill(dtFreshStock)

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw

    Catch Exp As Exception
      Throw New ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & Exp.Message, Exp)

    End Try

    Return dtFreshStock
  End Function

  ''' <summary>
  ''' Returns all rows whose columns equal the given parameter values. With no parameters it returns
  ''' the whole table.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As PlantControlSystemManager.clsDbFreshStock.clsDtFreshStock
    ' Populates a data table with records from the "FreshStock" table.

    Dim strSql As String
    Dim dtFreshStock As clsDtFreshStock

    Try
      Dim lstrCols As New List(Of String)
      strSql = "SELECT" _
                  & " [fldFreshStockID]" _
                  & ", [fldFreshStockQuantity]" _
                  & ", [fldFreshStockDateTime]" _
                  & ", [fldOperatorCode]" _
                  & ", [fldFreshStockState]" _
                  & ", [fldFreshStockBarcode]" _
                  & ", [fldFreshStockTypeID]" _
                  & ", [fldProductCode]" _
                  & " FROM [FreshStock]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          lstrCols.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      ' For @fldFreshStockTypeID = 3 and @fldProductCode = "P1", the query ends "WHERE
      ' [fldFreshStockTypeID] = @fldFreshStockTypeID AND [fldProductCode] = @fldProductCode".
      If lstrCols.Count > 0 Then strSql &= " WHERE " & Join(lstrCols.ToArray(), " AND ")

      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          ' The parameters move into this command. Reusing the same SqlParameter objects in a
          ' later call would need them to be free of this collection first.
          scCommand.Parameters.AddRange(aspParams)

          Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
            dtFreshStock = New clsDtFreshStock
            daDataAdapter.Fill(dtFreshStock)

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw

    Catch Exp As Exception
      Throw New ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & Exp.Message, Exp)

    End Try

    Return dtFreshStock
  End Function

  ''' <summary>
  ''' Combines the equality filter of GetDataTable(params) with the checked ORDER BY of
  ''' GetDataTableSort.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As PlantControlSystemManager.clsDbFreshStock.clsDtFreshStock
    ' Populates a data table with records from the "FreshStock" table.

    Dim strSql As String
    Dim dtFreshStock As clsDtFreshStock

    Try
      ' The check comes first, so a bad sort list fails before the parameter names are examined.
      CheckOrderByClause(strOrderBy)
      Dim lstrCols As New List(Of String)
      strSql = "SELECT" _
                  & " [fldFreshStockID]" _
                  & ", [fldFreshStockQuantity]" _
                  & ", [fldFreshStockDateTime]" _
                  & ", [fldOperatorCode]" _
                  & ", [fldFreshStockState]" _
                  & ", [fldFreshStockBarcode]" _
                  & ", [fldFreshStockTypeID]" _
                  & ", [fldProductCode]" _
                  & " FROM [FreshStock]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          lstrCols.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      ' The WHERE clause must come before ORDER BY in the statement. That is why the filter is
      ' appended first.
      If lstrCols.Count > 0 Then strSql &= " WHERE " & Join(lstrCols.ToArray(), " AND ")
      ' Appended whether or not a WHERE clause was added.
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          scCommand.Parameters.AddRange(aspParams)

          Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
            dtFreshStock = New clsDtFreshStock
            daDataAdapter.Fill(dtFreshStock)

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw

    Catch Exp As Exception
      Throw New ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & Exp.Message, Exp)

    End Try

    Return dtFreshStock
  End Function

  ''' <summary>
  ''' Returns all matching rows. String values are matched with LIKE and others with equality, as in
  ''' GetDataRowLike.
  ''' </summary>
  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As PlantControlSystemManager.clsDbFreshStock.clsDtFreshStock
    ' Populates a data table with records from the "FreshStock" table.

    Dim strSql As String
    Dim dtFreshStock As clsDtFreshStock

    Try
      Dim lstrCols As New List(Of String)
      strSql = "SELECT" _
                  & " [fldFreshStockID]" _
                  & ", [fldFreshStockQuantity]" _
                  & ", [fldFreshStockDateTime]" _
                  & ", [fldOperatorCode]" _
                  & ", [fldFreshStockState]" _
                  & ", [fldFreshStockBarcode]" _
                  & ", [fldFreshStockTypeID]" _
                  & ", [fldProductCode]" _
                  & " FROM [FreshStock]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' A parameter whose Value is DBNull or a number is not a String, so it takes the
          ' equality branch.
          If TypeOf spParam.Value Is String Then
            lstrCols.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
          Else
            lstrCols.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
          End If
        End If
      Next
      ' For @fldFreshStockBarcode = "AB%" and @fldFreshStockState = 2, this gives "WHERE
      ' [fldFreshStockBarcode] LIKE @fldFreshStockBarcode AND [fldFreshStockState] =
      ' @fldFreshStockState".
      If lstrCols.Count > 0 Then strSql &= " WHERE " & Join(lstrCols.ToArray(), " AND ")

      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          scCommand.Parameters.AddRange(aspParams)

          Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
            dtFreshStock = New clsDtFreshStock
            daDataAdapter.Fill(dtFreshStock)

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw

    Catch Exp As Exception
      Throw New ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & Exp.Message, Exp)

    End Try

    Return dtFreshStock
  End Function

  ''' <summary>
  ''' The LIKE-or-equality filter of GetDataTableLike with a checked ORDER BY appended after it.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As PlantControlSystemManager.clsDbFreshStock.clsDtFreshStock
    ' Populates a data table with records from the "FreshStock" table.

    Dim strSql As String
    Dim dtFreshStock As clsDtFreshStock

    Try
      ' Validates the sort text before anything else in the method.
      CheckOrderByClause(strOrderBy)
      Dim lstrCols As New List(Of String)
      strSql = "SELECT" _
                  & " [fldFreshStockID]" _
                  & ", [fldFreshStockQuantity]" _
                  & ", [fldFreshStockDateTime]" _
                  & ", [fldOperatorCode]" _
                  & ", [fldFreshStockState]" _
                  & ", [fldFreshStockBarcode]" _
                  & ", [fldFreshStockTypeID]" _
                  & ", [fldProductCode]" _
                  & " FROM [FreshStock]"

      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' String values become LIKE conditions, and all other values become equality conditions.
          If TypeOf spParam.Value Is String Then
            lstrCols.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
          Else
            lstrCols.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
          End If
        End If
      Next
      If lstrCols.Count > 0 Then strSql &= " WHERE " & Join(lstrCols.ToArray(), " AND ")
      ' Comes after any WHERE clause, in the order SQL requires.
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30

          scCommand.Parameters.AddRange(aspParams)

          Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
            dtFreshStock = New clsDtFreshStock
            daDataAdapter.Fill(dtFreshStock)

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw

    Catch Exp As Exception
      Throw New ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & Exp.Message, Exp)

    End Try

    Return dtFreshStock
  End Function

  ''' <summary>
  ''' Returns a table holding the rows whose fldFreshStockID equals the argument. It is empty, not
  ''' Nothing, when there is no match.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal lngfldFreshStockID As Long) As PlantControlSystemManager.clsDbFreshStock.clsDtFreshStock
    ' Populates a data table with records from the "FreshStock" table.

    Dim strSql As String
    Dim dtFreshStock As clsDtFreshStock

    Try
      strSql = "SELECT" _
                  & " [fldFreshStockID]" _
                  & ", [fldFreshStockQuantity]" _
                  & ", [fldFreshStockDateTime]" _
                  & ", [fldOperatorCode]" _
                  & ", [fldFreshStockState]" _
                  & ", [fldFreshStockBarcode]" _
                  & ", [fldFreshStockTypeID]" _
                  & ", [fldProductCode]" _
                  & " FROM [FreshStock]" _
                  & " WHERE" _
                      & " [fldFreshStockID] = @fldFreshStockID"

      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          ' The ID is bound as a parameter rather than joined into the SQL text.
          scCommand.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)

          Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
            dtFreshStock = New clsDtFreshStock
            daDataAdapter.Fill(dtFreshStock)

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw

    Catch Exp As Exception
      Throw New ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & Exp.Message, Exp)

    End Try

    Return dtFreshStock
  End Function

  ''' <summary>
  ''' Returns the rows for one ID in the caller's checked order.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldFreshStockID As Long) As PlantControlSystemManager.clsDbFreshStock.clsDtFreshStock
    ' Populates a data table with records from the "FreshStock" table.

    Dim strSql As String
    Dim dtFreshStock As clsDtFreshStock

    Try
      ' Rejected sort text throws here and is wrapped by the catch below.
      CheckOrderByClause(strOrderBy)
      strSql = "SELECT" _
                  & " [fldFreshStockID]" _
                  & ", [fldFreshStockQuantity]" _
                  & ", [fldFreshStockDateTime]" _
                  & ", [fldOperatorCode]" _
                  & ", [fldFreshStockState]" _
                  & ", [fldFreshStockBarcode]" _
                  & ", [fldFreshStockTypeID]" _
                  & ", [fldProductCode]" _
                  & " FROM [FreshStock]" _
                  & " WHERE" _
                      & " [fldFreshStockID] = @fldFreshStockID" _
                  & " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          ' Binds the single @fldFreshStockID placeholder used in the WHERE clause.
          scCommand.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)

          Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
            dtFreshStock = New clsDtFreshStock
            daDataAdapter.Fill(dtFreshStock)

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw

    Catch Exp As Exception
      Throw New ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & Exp.Message, Exp)

    End Try

    Return dtFreshStock
  End Function


  ''' <summary>
  ''' Loads the whole table into a new clsDsFreshStock under the table name "FreshStock" and returns
  ''' the data set to the caller, who then owns it.
  ''' </summary>
  Friend Shared Function GetDataSet() As PlantControlSystemManager.clsDsFreshStock
    ' Populates a data set with records from the "FreshStock" table.

    Dim strSql As String
    Dim dsFreshStock As clsDsFreshStock

    Try
      strSql = "SELECT" _
                  & " [fldFreshStockID]" _
                  & ", [fldFreshStockQuantity]" _
                  & ", [fldFreshStockDateTime]" _
                  & ", [fldOperatorCode]" _
                  & ", [fldFreshStockState]" _
                  & ", [fldFreshStockBarcode]" _
                  & ", [fldFreshStockTypeID]" _
                  & ", [fldProductCode]" _
                  & " FROM [FreshStock]"

      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
            dsFreshStock = New clsDsFreshStock
            ' Filling with the source table name "FreshStock" loads rows into the data set's table
            ' of that name. The DataAdapter creates that table if the data set has none.
            daDataAdapter.Fill(dsFreshStock, "FreshStock")

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw

    Catch Exp As Exception
      Throw New ApplicationException("clsDbFreshStock.GetDataSet: Error retrieving data from table ""FreshStock"": " & Exp.Message, Exp)

    End Try

    Return dsFreshStock
  End Function

  ''' <summary>
  ''' Same as GetDataSet, but the rows are ordered by the caller's sort list once it passes
  ''' CheckOrderByClause.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As PlantControlSystemManager.clsDsFreshStock
    ' Populates a data set with records from the "FreshStock" table.

    Dim strSql As String
    Dim dsFreshStock As clsDsFreshStock

    Try
      ' The sort text is checked before the statement is built or a connection is opened.
      CheckOrderByClause(strOrderBy)
      strSql = "SELECT" _
                  & " [fldFreshStockID]" _
                  & ", [fldFreshStockQuantity]" _
                  & ", [fldFreshStockDateTime]" _
                  & ", [fldOperatorCode]" _
                  & ", [fldFreshStockState]" _
                  & ", [fldFreshStockBarcode]" _
                  & ", [fldFreshStockTypeID]" _
                  & ", [fldProductCode]" _
                  & " FROM [FreshStock]" _
                  & " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30
          Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
            dsFreshStock = New clsDsFreshStock
            ' Fills the data set's "FreshStock" table in the order the server returns, which
            ' follows the ORDER BY above.
            daDataAdapter.Fill(dsFreshStock, "FreshStock")

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch Exp As Threading.ThreadAbortException
      Throw

    Catch Exp As Exception
      Throw New ApplicationException("clsDbFreshStock.GetDataSet: Error retrieving data from table ""FreshStock"": " & Exp.Message, Exp)

    End Try

    Return dsFreshStock
  End Function

End Class
