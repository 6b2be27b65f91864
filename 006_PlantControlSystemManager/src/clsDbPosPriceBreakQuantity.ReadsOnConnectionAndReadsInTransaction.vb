' Reads rows of the PosPriceBreakQuantity table into typed data objects, selecting the same five
' columns in every query: PriceBreakQuantityID, PriceBreakID, BreakQuantity, PriceEachIncGst and
' Active. GetDataSet, GetDataSetSort, GetRecord and GetRecordLike run on a bare connection and
' fill a clsDsPosPriceBreakQuantity data set. GetDataRow, GetDataRowLike and the GetDataTable
' methods also take a transaction, and they either return a filled clsDtPosPriceBreakQuantity
' table or its first row. The ParamArray overloads build the WHERE clause from the names of the
' SqlParameter objects they are given, and the Like variants use LIKE for string values. Every
' method runs its command with a 30 second timeout. Any failure other than a thread abort comes
' back as an ApplicationException that carries the original error.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbPosPriceBreakQuantity

#Region " Shared GetDataSet Methods "

#Region " GetDataSet "

  ''' <summary>
  ''' Fetches the row whose PriceBreakQuantityID equals the given Guid. A Guid that matches nothing
  ''' gives a data set whose PosPriceBreakQuantity table has no rows, not Nothing. The command has
  ''' no transaction, and ADO.NET rejects a command that leaves out the local transaction its
  ''' connection has begun, so this suits a connection with no pending transaction.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal guidPriceBreakQuantityID As Guid) As clsDsPosPriceBreakQuantity

    Try

      Dim strSql As String = _
        "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]" & _
        " WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"

      Using scCommand As New Data.SqlClient.SqlCommand(strSql, scConnection)
        ' CommandTimeout is in seconds, so a query running longer than 30 seconds fails and
        ' reaches the caller as the wrapped ApplicationException below.
        scCommand.CommandTimeout = 30
        ' AddWithValue infers the SQL type from the value, so the Guid is sent as a
        ' uniqueidentifier parameter and never spliced into the SQL text.
        scCommand.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          GetDataSet = New clsDsPosPriceBreakQuantity()
          ' Filling under the name PosPriceBreakQuantity loads the rows into that named table of
          ' the typed data set. SqlDataAdapter.Fill opens a closed connection itself and closes it
          ' again afterwards, so callers may pass the connection open or closed.
          sdaDataAdapter.Fill(GetDataSet, "PosPriceBreakQuantity")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged so it is not hidden inside an ApplicationException;
      ' the runtime would raise it again at the end of the Catch in any case.
      Throw
    Catch ex As Exception
      ' Any other error, such as a SQL error, a timeout or a failed connection, is wrapped with
      ' the method and table name in front of the original message. The original exception is kept
      ' as InnerException for callers that need the SqlException details.
      Throw New ApplicationException( _
        "clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data" & _
        " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " GetDataSetSort "

  ''' <summary>
  ''' Runs the same single-ID query as GetDataSet with an ORDER BY clause added, whose text is
  ''' whatever OrderByTerm returns for strOrderBy. That text is built into the SQL rather than sent
  ''' as a parameter, so it must name real columns of this table; otherwise the server rejects the
  ''' statement and the error comes back wrapped.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As Data.SqlClient.SqlConnection, ByVal guidPriceBreakQuantityID As Guid) As clsDsPosPriceBreakQuantity

    Try

      ' strOrderBy is appended as written and must be a valid ORDER BY list, such as
      ' "[BreakQuantity] DESC".
      Dim strSql As String = _
        "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]" & _
        " WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID" & _
        " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New Data.SqlClient.SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          GetDataSetSort = New clsDsPosPriceBreakQuantity()
          sdaDataAdapter.Fill(GetDataSetSort, "PosPriceBreakQuantity")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data" & _
        " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#End Region

#Region " Shared GetRecord Methods "

#Region " GetRecord "

  ''' <summary>
  ''' Gives the same result as GetDataSet for the same Guid, since it sends the same statement and
  ''' fills the same table name; only the method name in the error text differs.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal guidPriceBreakQuantityID As Guid) As clsDsPosPriceBreakQuantity

    Try

      Dim strSql As String = _
        "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]" & _
        " WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"

      Using scCommand As New Data.SqlClient.SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          GetRecord = New clsDsPosPriceBreakQuantity()
          sdaDataAdapter.Fill(GetRecord, "PosPriceBreakQuantity")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbPosPriceBreakQuantity.GetRecord: Error retrieving data" & _
        " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " Overload GetRecord(params) "

  ''' <summary>
  ''' Fetches every row that matches all the given parameters, each one acting as an equality test
  ''' on the column of the same name. Values travel as real SqlParameter values; only the column
  ''' names come from the parameter names.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsDsPosPriceBreakQuantity

    Try

      Dim strSql As String
      Dim lstSqlFields As New List(Of String)
      Dim spParam As SqlParameter

      strSql = _
        "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]"

      ' Each parameter becomes one condition, and the conditions are joined with AND afterwards,
      ' so adding a parameter can only narrow the result.
      For Each spParam In aspParams

        ' This ApplicationException is thrown inside the Try, so the generic Catch below wraps it
        ' again and the caller sees it as the inner exception of a retrieval error.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Trimming the at sign turns the parameter name into the column name: a parameter named
        ' @BreakQuantity gives [BreakQuantity] = @BreakQuantity. The name must therefore match a
        ' column of this table exactly, or the server rejects the query.
        lstSqlFields.Add("[" & _
                         spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & _
                         "] = " & _
                         spParam.ParameterName)

      Next

      ' With no parameters the list stays empty, no WHERE clause is added and the whole table is
      ' returned. With @PriceBreakID and @Active the clause reads WHERE [PriceBreakID] =
      ' @PriceBreakID AND [Active] = @Active.
      If lstSqlFields.Count > 0 Then
        strSql &= " WHERE " & Join(lstSqlFields.ToArray, " AND ")
      End If

      Using scCommand As New Data.SqlClient.SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        ' The caller's own parameter objects are attached to this command, and their names match
        ' the placeholders written into the SQL above because both come from the same
        ' ParameterName.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          GetRecord = New clsDsPosPriceBreakQuantity()
          sdaDataAdapter.Fill(GetRecord, "PosPriceBreakQuantity")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbPosPriceBreakQuantity.GetRecord: Error retrieving data" & _
        " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " Overload GetRecordLike(params) "

  ''' <summary>
  ''' Works like the GetRecord parameter overload but lets string values match by pattern. Any
  ''' wildcards such as % or _ must already be in the value, since none are added here.
  ''' </summary>
  Friend Shared Function GetRecordLike(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsDsPosPriceBreakQuantity

    Try

      Dim strSql As String
      Dim lstSqlFields As New List(Of String)
      Dim spParam As SqlParameter

      strSql = _
        "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]"

      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' The choice depends on the runtime type of Value, not on SqlDbType. A String value gives
        ' [Column] LIKE @Column, while a Guid, number, Boolean, Nothing or DBNull value falls to
        ' the equality test below.
        If TypeOf spParam.Value Is String Then

          lstSqlFields.Add("[" & _
                           spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & _
                           "] LIKE " & _
                           spParam.ParameterName)

        Else

          ' Non-string values keep the exact-match test used by GetRecord, so @Active set to True
          ' gives [Active] = @Active.
          lstSqlFields.Add("[" & _
                           spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & _
                           "] = " & _
                           spParam.ParameterName)

        End If

      Next

      If lstSqlFields.Count > 0 Then
        strSql &= " WHERE " & Join(lstSqlFields.ToArray, " AND ")
      End If

      Using scCommand As New Data.SqlClient.SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          GetRecordLike = New clsDsPosPriceBreakQuantity()
          sdaDataAdapter.Fill(GetRecordLike, "PosPriceBreakQuantity")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbPosPriceBreakQuantity.GetRecord: Error retrieving data" & _
        " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#End Region

#Region " Shared GetDataRow Methods "

#Region " GetDataRow "

  ''' <summary>
  ''' Returns the first row of the whole table, or Nothing when the table is empty. The query has no
  ''' ORDER BY, so SQL Server does not guarantee which row comes first, and the result is
  ''' predictable only when the table holds at most one row.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal stTransaction As Data.SqlClient.SqlTransaction) As clsDbPosPriceBreakQuantity.clsDrPosPriceBreakQuantity

    ' Starting from Nothing is what makes an empty result return Nothing, because the assignment
    ' below runs only when a row was read.
    GetDataRow = Nothing

    Try

      Dim strSql As String = _
        "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]"

      ' Passing the transaction lets this read run on a connection that has a pending local
      ' transaction and see that transaction's uncommitted changes. The transaction must belong to
      ' scConnection.
      Using scCommand As New Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          ' The typed table supplies the schema, and the CType below relies on it creating rows of
          ' type clsDrPosPriceBreakQuantity.
          Using dtDataTable As New clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity()
            sdaDataAdapter.Fill(dtDataTable)
            If dtDataTable.Rows.Count > 0 Then
              ' Only Rows(0) is handed back; any further rows are read into the table but not
              ' returned.
              GetDataRow = CType(dtDataTable.Rows(0), clsDbPosPriceBreakQuantity.clsDrPosPriceBreakQuantity)
            End If
          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbPosPriceBreakQuantity.GetDataRow: Error retrieving data" & _
        " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " Overload GetDataRow(ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsDrPosPriceBreakQuantity "

  ''' <summary>
  ''' Finds rows with the same AND-of-equalities filter as the GetRecord parameter overload but
  ''' inside the given transaction, and returns the first match or Nothing. Called with no
  ''' parameters, it returns the first row of the whole table, like the overload without them.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal stTransaction As Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsDbPosPriceBreakQuantity.clsDrPosPriceBreakQuantity

    GetDataRow = Nothing

    Try

      Dim strSql As String
      Dim lstSqlFields As New List(Of String)
      Dim spParam As SqlParameter

      strSql = _
        "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]"

      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        lstSqlFields.Add("[" & _
                         spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & _
                         "] = " & _
                         spParam.ParameterName)

      Next

      If lstSqlFields.Count > 0 Then
        strSql &= " WHERE " & Join(lstSqlFields.ToArray, " AND ")
      End If

      Using scCommand As New Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          Using dtDataTable As New clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity()
            sdaDataAdapter.Fill(dtDataTable)
            ' When several rows match, for example when the only filter is a PriceBreakID shared
            ' by several quantities, the first row is returned and the choice follows the server's
            ' row order, because there is no ORDER BY.
            If dtDataTable.Rows.Count > 0 Then
              GetDataRow = CType(dtDataTable.Rows(0), clsDbPosPriceBreakQuantity.clsDrPosPriceBreakQuantity)
            End If
          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbPosPriceBreakQuantity.GetDataRow: Error retrieving data" & _
        " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " Overload GetDataRowLike(params) "

  ''' <summary>
  ''' Combines the pattern matching of GetRecordLike with the first-row return of GetDataRow,
  ''' reading inside the given transaction.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal stTransaction As Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsDbPosPriceBreakQuantity.clsDrPosPriceBreakQuantity

    GetDataRowLike = Nothing

    Try

      Dim strSql As String
      Dim lstSqlFields As New List(Of String)
      Dim spParam As SqlParameter

      strSql = _
        "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]"

      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' A broad string pattern such as % matches every non-null value in that column, which
        ' leaves the first-row choice to the server's row order.
        If TypeOf spParam.Value Is String Then

          lstSqlFields.Add("[" & _
                           spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & _
                           "] LIKE " & _
                           spParam.ParameterName)

        Else

          lstSqlFields.Add("[" & _
                           spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & _
                           "] = " & _
                           spParam.ParameterName)

        End If

      Next

      If lstSqlFields.Count > 0 Then
        strSql &= " WHERE " & Join(lstSqlFields.ToArray, " AND ")
      End If

      Using scCommand As New Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          Using dtDataTable As New clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity()
            sdaDataAdapter.Fill(dtDataTable)
            If dtDataTable.Rows.Count > 0 Then
              GetDataRowLike = CType(dtDataTable.Rows(0), clsDbPosPriceBreakQuantity.clsDrPosPriceBreakQuantity)
            End If
          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbPosPriceBreakQuantity.GetDataRow: Error retrieving data" & _
        " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " Overload GetDataRow(ByVal guidPosPriceBreakQuantityID as Guid) As clsDrPosPriceBreakQuantity "

  ''' <summary>
  ''' Fetches the row with the given PriceBreakQuantityID inside the given transaction and returns
  ''' the first row read, or Nothing when no row has that ID.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal stTransaction As Data.SqlClient.SqlTransaction,
                                    ByVal guidPriceBreakQuantityID As Guid) As clsDbPosPriceBreakQuantity.clsDrPosPriceBreakQuantity
    GetDataRow = Nothing
    Try
      Dim strSql As String = _
        "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]" & _
        " WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"
      Using scCommand As New Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          Using dtDataTable As New clsDtPosPriceBreakQuantity()
            sdaDataAdapter.Fill(dtDataTable)
            ' A Guid that matches nothing leaves the table empty, so the Nothing assigned above is
            ' returned.
            If dtDataTable.Rows.Count > 0 Then
              GetDataRow = CType(dtDataTable.Rows(0), clsDbPosPriceBreakQuantity.clsDrPosPriceBreakQuantity)
            End If
          End Using
        End Using
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException(
        "clsDbPosPriceBreakQuantity.GetDataRow: Error retrieving data" &
        " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try
  End Function

#End Region

#End Region

#Region " Shared GetDataTable Methods "

#Region " GetDataTable "

  ''' <summary>
  ''' Reads every row of the table inside the given transaction into a new typed table. An empty
  ''' table comes back as a table with no rows, not as Nothing.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal stTransaction As Data.SqlClient.SqlTransaction) As clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity

    Try

      Dim strSql As String = _
        "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]"

      Using scCommand As New Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          GetDataTable = New clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity()
          sdaDataAdapter.Fill(GetDataTable)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data" & _
        " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " GetDataTableSort "

  ''' <summary>
  ''' Reads the whole table in the order given by OrderByTerm(strOrderBy). That text becomes part of
  ''' the SQL itself, so any column it names must exist in the table.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As Data.SqlClient.SqlConnection, ByVal stTransaction As Data.SqlClient.SqlTransaction) As clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity

    Try

      ' strOrderBy is appended as written and must be a valid ORDER BY list; an empty string leaves
      ' the rows unsorted.
      Dim strSql As String = _
        "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]" & _
        " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          GetDataTableSort = New clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity()
          sdaDataAdapter.Fill(GetDataTableSort)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data" & _
        " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " Overload GetDataTable(ParamArray) "

  ''' <summary>
  ''' Reads all rows matching every given parameter inside the transaction. It builds the same WHERE
  ''' clause as the GetRecord parameter overload but returns the typed table instead of a data set.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal stTransaction As Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity

    Try

      Dim strSql As String
      Dim lstSqlFields As New List(Of String)
      Dim spParam As SqlParameter

      strSql = _
        "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]"

      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        lstSqlFields.Add("[" & _
                         spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & _
                         "] = " & _
                         spParam.ParameterName)

      Next

      If lstSqlFields.Count > 0 Then
        strSql &= " WHERE " & Join(lstSqlFields.ToArray, " AND ")
      End If

      Using scCommand As New Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          GetDataTable = New clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity()
          sdaDataAdapter.Fill(GetDataTable)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data" & _
        " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " Overload GetDataTableSort(strOrderBy, ParamArray) "

  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As Data.SqlClient.SqlConnection, ByVal stTransaction As Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity

    Try

      Dim strSql As String
      Dim lstSqlFields As New List(Of String)
      Dim spParam As SqlParameter

      strSql = _
        "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]"

      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        lstSqlFields.Add("[" & _
                         spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & _
                         "] = " & _
                         spParam.ParameterName)

      Next

      If lstSqlFields.Count > 0 Then
        strSql &= " WHERE " & Join(lstSqlFields.ToArray, " AND ")
      End If

      ' The sort is appended only after the WHERE clause because SQL requires ORDER BY to follow
      ' WHERE. With no parameters, the statement goes straight from the FROM clause to ORDER BY.
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scCommand As New Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          GetDataTableSort = New clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity()
          sdaDataAdapter.Fill(GetDataTableSort)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data" & _
        " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " Overload GetDataTableLike(params) "

  ''' <summary>
  ''' Returns all rows matching the parameters inside the transaction, using LIKE for string values
  ''' and equality for the rest, as GetRecordLike does.
  ''' </summary>
  Friend Shared Function GetDataTableLike(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal stTransaction As Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As Data.SqlClient.SqlParameter) As clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity

    Try

      Dim strSql As String
      Dim lstSqlFields As New List(Of String)
      Dim spParam As SqlParameter

      strSql = _
        "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active]" & _
        " FROM [PosPriceBreakQuantity]"

      For Each spParam In aspParams

        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        If TypeOf spParam.Value Is String Then

          lstSqlFields.Add("[" & _
                           spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & _
                           "] LIKE " & _
                           spParam.ParameterName)

        Else

          lstSqlFields.Add("[" & _
                           spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & _
                           "] = " & _
                           spParam.ParameterName)

        End If

      Next

      If lstSqlFields.Count > 0 Then
        strSql &= " WHERE " & Join(lstSqlFields.ToArray, " AND ")
      End If

      Using scCommand As New Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)
          GetDataTableLike = New clsDbPosPriceBreakQuantity.clsDtPosPriceBreakQuantity()
          ' Unlike GetDataRowLike, every matching row is kept, so a broad pattern such as % can
          ' return the whole table.
          sdaDataAdapter.Fill(GetDataTableLike)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data" & _
        " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#End Region

End Class
