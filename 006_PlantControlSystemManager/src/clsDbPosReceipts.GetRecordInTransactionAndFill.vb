Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosReceipts
#Region " Methods: Public - Retrieve Records "
  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Retrieve the records for the table referred to by
  '''   this class that match the given receipt name.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection to use for the duration of this
  '''   operation.</param>
  ''' <param name="stTransaction">The SqlTransaction to use for the duration of this
  '''   operation.</param>
  ''' <returns>A filled typed dataset of the matching records.</returns>
  ''' -------------------------------------------------------------------------------
  Friend Shared Function GetDataSet( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal strReceiptName As String _
  ) As clsDsPosReceipts
    ' When the connection has an open transaction, stTransaction must be that transaction,
    ' because SqlCommand refuses to run on such a connection without it. Nothing is accepted
    ' when no transaction is open.
    Try
      ' Initialize the query.
      Const strQuery As String = _
        "SELECT" & _
        " [ReceiptName]," & _
        " [ReceiptSortOrder]," & _
        " [ReceiptXslt]" & _
        " FROM [PosReceipts]" & _
        " WHERE [ReceiptName] = @ReceiptName"

      ''Fill the dataset.
      Using sqlCommand As New SqlCommand(strQuery, scConnection, stTransaction)
        sqlCommand.CommandTimeout = 30
        ' AddWithValue types the parameter from the String value. A Nothing strReceiptName
        ' leaves the parameter unsupplied, so the query fails with a SqlException that is
        ' wrapped below, instead of returning an empty dataset.
        sqlCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)

        ' If scConnection is closed, Fill opens it and closes it again afterwards. An already
        ' open connection is left open, so the caller keeps ownership of it.
        Using sqlAdapter As New SqlDataAdapter(sqlCommand)
          ' A new dataset is created on each call and belongs to the caller. Returning from
          ' inside the Using blocks disposes the adapter and the command, but not the returned
          ' dataset or the connection.
          Dim dsDsPosReceipts As New clsDsPosReceipts
          ' Fill adds a PosReceipts table if the typed dataset lacks one. When nothing matches,
          ' the table is left with zero rows instead of raising an error.
          sqlAdapter.Fill(dsDsPosReceipts, "PosReceipts")
          Return dsDsPosReceipts
        End Using
      End Using

    Catch exc As System.Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort keeps its own type instead of being wrapped
      ' below.
      Throw

    Catch exc As Exception
      ' Every other failure, including errors from the steps above, is wrapped with the method
      ' name and the table name. The original exception stays available as InnerException.
      Throw New System.ApplicationException( _
        "clsDbPosReceipts.GetDataSet: Error retrieving data from table ""PosReceipts"": " & _
        exc.Message, _
        exc)
    End Try
  End Function
  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Retrieve a single record for the table referred to by
  '''   this class on the Primary Key columns
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection to use for the duration of this
  '''   operation.</param>
  ''' <param name="stTransaction">The SqlTransaction to use for the duration of this
  '''   operation.</param>
  ''' <returns>A filled typed dataset of the matching record.</returns>
  ''' -------------------------------------------------------------------------------
  Friend Shared Function GetRecord( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal strReceiptName As String _
  ) As clsDsPosReceipts
    ' This runs the same query as GetDataSet. Nothing here limits the count; it returns at most
    ' one row only if ReceiptName is unique in the table.
    Try
      ' Initialize the query.
      Const strQuery As String = _
        "SELECT" & _
        " [ReceiptName]," & _
        " [ReceiptSortOrder]," & _
        " [ReceiptXslt]" & _
        " FROM [PosReceipts]" & _
        " WHERE [ReceiptName] = @ReceiptName"

      ''Fill the dataset.
      Using sqlCommand As New SqlCommand(strQuery, scConnection, stTransaction)
        sqlCommand.CommandTimeout = 30
        sqlCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)

        Using sqlAdapter As New SqlDataAdapter(sqlCommand)
          Dim dsDsPosReceipts As New clsDsPosReceipts
          sqlAdapter.Fill(dsDsPosReceipts, "PosReceipts")
          Return dsDsPosReceipts
        End Using
      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New System.ApplicationException( _
        "clsDbPosReceipts.GetRecord: Error retrieving data from table ""PosReceipts"": " & _
        exc.Message, _
        exc)
    End Try
  End Function
  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Fill a DataSet with records from
  '''   the table referred to by this class.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection to use for the duration of this
  '''   operation.</param>
  ''' <param name="stTransaction">The SqlTransaction to use for the duration of this
  '''   operation.</param>
  ''' <param name="aspParams">Array of search parameters for this query.
  '''   The parameters expected in the stored procedures or SQL statement
  '''   follow the columns for this table.</param>
  ''' <returns>A filled typed dataset of selected records.</returns>
  ''' -------------------------------------------------------------------------------
  Friend Shared Function GetRecord( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter _
  ) As clsDsPosReceipts
    ' Builds an AND-joined equality filter from the parameters and runs it on the caller's
    ' connection and transaction. The same transaction rule as in GetDataSet applies.
    Try
      ' Initialize the query.
      Dim strQuery As String
      Dim aList As New List(Of String)
      strQuery = _
        "SELECT" & _
        " [ReceiptName]," & _
        " [ReceiptSortOrder]," & _
        " [ReceiptXslt]" & _
        " FROM [PosReceipts]"

      ' Build the where clauses and the parameters arrays.
      Dim sqlParam As SqlParameter
      ' Each parameter name is also the column name, with the '@' characters trimmed off. For
      ' example "@ReceiptSortOrder" yields "[ReceiptSortOrder] = @ReceiptSortOrder", so names
      ' must match columns of PosReceipts. A missing '@' throws inside the Try, so the caller
      ' receives it wrapped in a second ApplicationException. A DBNull value compared with =
      ' matches no row under the default ANSI_NULLS setting.
      For Each sqlParam In aspParams
        ' Parameter names must always start with the '@' character.
        If Not sqlParam.ParameterName.StartsWith("@") Then
          ' If the parameter name does not start with the '@' character then
          ' this is an internal application error.
          Throw New System.ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " + sqlParam.ParameterName)
        End If

        ' Store up the where clauses in the list of strings.
        aList.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
      Next

      ' Turn the list into a WHERE clause by beginning it with
      ' ' WHERE' and use the standard ' AND' between each phrase.
      If aList.Count > 0 Then
        ' With no parameters the list stays empty and no WHERE is added, so every row is
        ' returned. Two parameters give, for example, " WHERE [ReceiptName] = @ReceiptName AND
        ' [ReceiptSortOrder] = @ReceiptSortOrder". Every extra parameter narrows the result.
        strQuery &= " WHERE " & Join(aList.ToArray, " AND ")
      End If

      ' Fill the dataset.
      Using sqlCommand As New SqlCommand(strQuery, scConnection, stTransaction)
        sqlCommand.CommandTimeout = 30
        ' These same SqlParameter objects are attached to this command. SqlParameterCollection
        ' refuses a parameter that already belongs to another collection, so a caller must build
        ' new parameter objects for each call instead of reusing them.
        sqlCommand.Parameters.AddRange(aspParams)

        Using sqlAdapter As New SqlDataAdapter(sqlCommand)
          Dim dsDsPosReceipts As New clsDsPosReceipts
          sqlAdapter.Fill(dsDsPosReceipts, "PosReceipts")
          Return dsDsPosReceipts
        End Using
      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New System.ApplicationException( _
        "clsDbPosReceipts.GetRecord: Error retrieving data from table ""PosReceipts"": " & _
        exc.Message, exc)
    End Try
  End Function
  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Returns a typeddataset with records from
  '''   the table referred to by this class, selected
  '''   with a where condition that uses the LIKE
  '''   operator.
  ''' </summary>
  ''' <param name="scConnection">The SqlConnection to use for the duration of this
  '''   operation.</param>
  ''' <param name="stTransaction">The SqlTransaction to use for the duration of this
  '''   operation.</param>
  ''' <param name="aspParams">Array of search parameters for this query.
  '''   The parameters expected in the stored procedures or SQL statement
  '''   follow the columns for this table.</param>
  ''' <returns>A filled typed dataset of selected records.</returns>
  ''' -------------------------------------------------------------------------------
  Friend Shared Function GetRecordLike( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter _
  ) As clsDsPosReceipts
    ' Same as the parameter overload of GetRecord, except that String values are matched with
    ' LIKE. The wrapped error message names GetRecord.
    Try
      ' Initialize the query.
      Dim strQuery As String
      Dim aList As New List(Of String)
      strQuery = _
        "SELECT" & _
        " [ReceiptName]," & _
        " [ReceiptSortOrder]," & _
        " [ReceiptXslt]" & _
        " FROM [PosReceipts]"

      ' Build the where clauses and the parameters arrays.
      Dim sqlParam As SqlParameter
      ' A value of type String gets LIKE, and any other value gets =. The string is used as the
      ' pattern as is, so the caller must add % or _ wildcards itself; without them LIKE matches
      ' only the whole text. A DBNull value is not a String and gets =.
      For Each sqlParam In aspParams
        ' Parameter names must always start with the '@' character.
        If Not sqlParam.ParameterName.StartsWith("@") Then
          ' If the parameter name does not start with the '@' character then
          ' this is an internal application error.
          Throw New System.ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " + sqlParam.ParameterName)
        End If

        ' Is this a character field? If so we use LIKE instead of = operator.
        If TypeOf (sqlParam.Value) Is String Then
          ' Store up the where clauses in the list of strings.
          aList.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParam.ParameterName)
        Else
          ' Store up the where clauses in the list of strings.
          aList.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
        End If
      Next

      ' Turn the list into a WHERE clause by beginning it with
      ' ' WHERE' and use the standard ' AND' between each phrase.
      If aList.Count > 0 Then
        strQuery &= " WHERE " & Join(aList.ToArray, " AND ")
      End If

      ' Fill the dataset.
      Using sqlCommand As New SqlCommand(strQuery, scConnection, stTransaction)
        sqlCommand.CommandTimeout = 30
        sqlCommand.Parameters.AddRange(aspParams)

        Using sqlAdapter As New SqlDataAdapter(sqlCommand)
          Dim dsDsPosReceipts As New clsDsPosReceipts
          sqlAdapter.Fill(dsDsPosReceipts, "PosReceipts")
          Return dsDsPosReceipts
        End Using
      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New System.ApplicationException( _
        "clsDbPosReceipts.GetRecord: Error retrieving data from table ""PosReceipts"": " & _
        exc.Message, exc)
    End Try
  End Function
#End Region
#Region " Methods: Public - Fill Dataset "
  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Fill a DataSet with all records for the table referred
  '''   to by this class.
  ''' </summary>
  ''' <param name="dsDataSet">The DataSet to fill records.
  '''   The table ""PosReceipts"" is automatically added
  '''   to the DataSet if it does not exist.</param>
  ''' -------------------------------------------------------------------------------
  Friend Shared Sub Fill( _
    ByVal dsDataSet As DataSet _
  )
    ' Opens its own connection from Connection.PcsConnectionString, so it never takes part in a
    ' caller's transaction and does not see that transaction's uncommitted rows.
    Try
      ' Initialize the query.
      Const strQuery As String = _
        "SELECT" & _
        " [ReceiptName]," & _
        " [ReceiptSortOrder]," & _
        " [ReceiptXslt]" & _
        " FROM [PosReceipts]"

      ' Fill the dataset.
      Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
        ' The Using block disposes the connection even when Fill throws. The Close below runs
        ' only on success.
        sqlConnection.Open()

        Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
          sqlCommand.CommandTimeout = 30

          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            ' Rows are appended to any PosReceipts table already in dsDataSet. If that table has
            ' a primary key, rows with a matching key are overwritten; without one, filling
            ' twice duplicates every row.
            sqlAdapter.Fill(dsDataSet, "PosReceipts")
          End Using
        End Using

        sqlConnection.Close()
      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New System.ApplicationException( _
        "clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & _
        exc.Message, _
        exc)
    End Try
  End Sub
  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Fill a DataSet with all records for the table referred
  '''   to by this class, sorted by one or more columns.
  ''' </summary>
  ''' <param name="dsDataSet">The DataSet to fill records.
  '''   The table ""PosReceipts"" is automatically added
  '''   to the DataSet if it does not exist.</param>
  ''' <param name="strOrderBy">The column name for the column to sort by.
  '''   For multiple sort columns, separte with commas.</param>
  ''' -------------------------------------------------------------------------------
  Friend Shared Sub FillSort( _
    ByVal dsDataSet As DataSet, _
    ByVal strOrderBy As String _
  )
    ' GetSafeOrderBy runs inside the Try and before any connection opens. An invalid sort
    ' therefore arrives wrapped in an ApplicationException, and no connection is used.
    Try
      ' Initialize the query.
      Dim strQuery As String = _
        "SELECT" & _
        " [ReceiptName]," & _
        " [ReceiptSortOrder]," & _
        " [ReceiptXslt]" & _
        " FROM [PosReceipts]" & _
        " ORDER BY " & GetSafeOrderBy(strOrderBy)

      ' Fill the dataset.
      Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
        sqlConnection.Open()

        Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
          sqlCommand.CommandTimeout = 30

          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            sqlAdapter.Fill(dsDataSet, "PosReceipts")
          End Using
        End Using

        sqlConnection.Close()
      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New System.ApplicationException( _
        "clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & _
        exc.Message, _
        exc)
    End Try
  End Sub
  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Fill a DataSet with records from
  '''   the table referred to by this class.
  ''' </summary>
  ''' <param name="dsDataSet">The DataSet to fill records.
  '''   The table ""PosReceipts"" is automatically added
  '''   to the DataSet if it does not exist.</param>
  ''' <param name="aspParams">Array of search parameters for this query.
  '''   The parameters expected in the stored procedures or SQL statement
  '''   follow the columns for this table.</param>
  ''' -------------------------------------------------------------------------------
  Friend Shared Sub Fill( _
    ByVal dsDataSet As DataSet, _
    ByVal ParamArray aspParams() As SqlParameter _
  )
    Try
      ' Initialize the query.
      Dim strQuery As String
      Dim aList As New List(Of String)
      strQuery = _
        "SELECT" & _
        " [ReceiptName]," & _
        " [ReceiptSortOrder]," & _
        " [ReceiptXslt]" & _
        " FROM [PosReceipts]"

      ' Build the where clauses and the parameters arrays.
      Dim sqlParam As SqlParameter
      For Each sqlParam In aspParams
        ' Parameter names must always start with the '@' character.
        If Not sqlParam.ParameterName.StartsWith("@") Then
          ' If the parameter name does not start with the '@' character then
          ' this is an internal application error.
          Throw New System.ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " + sqlParam.ParameterName)
        End If

        ' Store up the where clauses in the list of strings.
        aList.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
      Next

      ' Turn the list into a WHERE clause by beginning it with
      ' ' WHERE' and use the standard ' AND' between each phrase.
      If aList.Count > 0 Then
        strQuery &= " WHERE " & Join(aList.ToArray, " AND ")
      End If

      ' Fill the dataset.
      Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
        sqlConnection.Open()

        Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
          sqlCommand.CommandTimeout = 30
          sqlCommand.Parameters.AddRange(aspParams)

          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            sqlAdapter.Fill(dsDataSet, "PosReceipts")
          End Using
        End Using

        sqlConnection.Close()
      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New System.ApplicationException( _
        "clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & _
        exc.Message, exc)
    End Try
  End Sub
  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Fill a DataSet with records for the table referred
  '''   to by this class, given the specified parameters,
  '''   sorted by one or more columns.
  ''' </summary>
  ''' <param name="dsDataSet">The DataSet to fill records.
  '''   The table ""PosReceipts"" is automatically added
  '''   to the DataSet if it does not exist.</param>
  ''' <param name="strOrderBy">The column name for the column to sort by.
  '''   For multiple sort columns, separte with commas.</param>
  ''' <param name="aspParams">Array of search parameters for this query.
  '''   The parameters expected in the stored procedures or SQL statement
  '''   follow the columns for this table.</param>
  ''' -------------------------------------------------------------------------------
  Friend Shared Sub FillSort( _
    ByVal dsDataSet As DataSet, _
    ByVal strOrderBy As String, _
    ByVal ParamArray aspParams() As SqlParameter _
  )
    Try
      ' Initialize the query.
      Dim strQuery As String
      Dim aList As New List(Of String)
      strQuery = _
        "SELECT" & _
        " [ReceiptName]," & _
        " [ReceiptSortOrder]," & _
        " [ReceiptXslt]" & _
        " FROM [PosReceipts]"

      ' Build the where clauses and the parameters arrays.
      Dim sqlParam As SqlParameter
      For Each sqlParam In aspParams
        ' Parameter names must always start with the '@' character.
        If Not sqlParam.ParameterName.StartsWith("@") Then
          ' If the parameter name does not start with the '@' character then
          ' this is an internal application error.
          Throw New System.ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " + sqlParam.ParameterName)
        End If

        ' Store up the where clauses in the list of strings.
        aList.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
      Next

      ' Turn the list into a WHERE clause by beginning it with
      ' ' WHERE' and use the standard ' AND' between each phrase.
      If aList.Count > 0 Then
        strQuery &= " WHERE " & Join(aList.ToArray, " AND ")
      End If
      ' ORDER BY must come after the WHERE clause, so it is appended only once all conditions
      ' are in place.
      strQuery &= " ORDER BY " & GetSafeOrderBy(strOrderBy)

      ' Fill the dataset.
      Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
        sqlConnection.Open()

        Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
          sqlCommand.CommandTimeout = 30
          sqlCommand.Parameters.AddRange(aspParams)

          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            sqlAdapter.Fill(dsDataSet, "PosReceipts")
          End Using
        End Using

        sqlConnection.Close()
      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New System.ApplicationException( _
        "clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & _
        exc.Message, exc)
    End Try
  End Sub
  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Fills a DataSet with records from
  '''   the table referred to by this class, selected
  '''   with a where condition that uses the LIKE
  '''   operator.
  ''' </summary>
  ''' <param name="dsDataSet">The DataSet to fill records.
  '''   The table ""PosReceipts"" is automatically added
  '''   to the DataSet if it does not exist.</param>
  ''' <param name="aspParams">Array of search parameters for this query.
  '''   The parameters expected in the stored procedures or SQL statement
  '''   follow the columns for this table.</param>
  ''' -------------------------------------------------------------------------------
  Friend Shared Sub FillLike( _
    ByVal dsDataSet As DataSet, _
    ByVal ParamArray aspParams() As SqlParameter _
  )
    Try
      ' Initialize the query.
      Dim strQuery As String
      Dim aList As New List(Of String)
      strQuery = _
        "SELECT" & _
        " [ReceiptName]," & _
        " [ReceiptSortOrder]," & _
        " [ReceiptXslt]" & _
        " FROM [PosReceipts]"

      ' Build the where clauses and the parameters arrays.
      Dim sqlParam As SqlParameter
      ' String values are matched with LIKE and other values with =, as in GetRecordLike.
      ' Wildcards must be in the values.
      For Each sqlParam In aspParams
        ' Parameter names must always start with the '@' character.
        If Not sqlParam.ParameterName.StartsWith("@") Then
          ' If the parameter name does not start with the '@' character then
          ' this is an internal application error.
          Throw New System.ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " + sqlParam.ParameterName)
        End If

        ' Is this a character field? If so we use LIKE instead of = operator.
        If TypeOf (sqlParam.Value) Is String Then
          ' Store up the where clauses in the list of strings.
          aList.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParam.ParameterName)
        Else
          ' Store up the where clauses in the list of strings.
          aList.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
        End If
      Next

      ' Turn the list into a WHERE clause by beginning it with
      ' ' WHERE' and use the standard ' AND' between each phrase.
      If aList.Count > 0 Then
        strQuery &= " WHERE " & Join(aList.ToArray, " AND ")
      End If

      ' Fill the dataset.
      Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
        sqlConnection.Open()

        Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
          sqlCommand.CommandTimeout = 30
          sqlCommand.Parameters.AddRange(aspParams)

          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            sqlAdapter.Fill(dsDataSet, "PosReceipts")
          End Using
        End Using

        sqlConnection.Close()
      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New System.ApplicationException( _
        "clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & _
        exc.Message, exc)
    End Try
  End Sub
  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Fill a DataSet with records for the table referred
  '''   to by this class, given the specified parameters,
  '''   sorted by one or more columns. The where conditions
  '''   use the LIKE operator.
  ''' </summary>
  ''' <param name="dsDataSet">The DataSet to fill records.
  '''   The table ""PosReceipts"" is automatically added
  '''   to the DataSet if it does not exist.</param>
  ''' <param name="strOrderBy">The column name for the column to sort by.
  '''   For multiple sort columns, separte with commas.</param>
  ''' <param name="aspParams">Array of search parameters for this query.
  '''   The parameters expected in the stored procedures or SQL statement
  '''   follow the columns for this table.</param>
  ''' -------------------------------------------------------------------------------
  Friend Shared Sub FillLikeSort( _
    ByVal dsDataSet As DataSet, _
    ByVal strOrderBy As String, _
    ByVal ParamArray aspParams() As SqlParameter _
  )
    Try
      ' Initialize the query.
      Dim strQuery As String
      Dim aList As New List(Of String)
      strQuery = _
        "SELECT" & _
        " [ReceiptName]," & _
        " [ReceiptSortOrder]," & _
        " [ReceiptXslt]" & _
        " FROM [PosReceipts]"

      ' Build the where clauses and the parameters arrays.
      Dim sqlParam As SqlParameter
      For Each sqlParam In aspParams
        ' Parameter names must always start with the '@' character.
        If Not sqlParam.ParameterName.StartsWith("@") Then
          ' If the parameter name does not start with the '@' character then
          ' this is an internal application error.
          Throw New System.ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " + sqlParam.ParameterName)
        End If

        ' Is this a character field? If so we use LIKE instead of = operator.
        If TypeOf (sqlParam.Value) Is String Then
          ' Store up the where clauses in the list of strings.
          aList.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParam.ParameterName)
        Else
          ' Store up the where clauses in the list of strings.
          aList.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
        End If
      Next

      ' Turn the list into a WHERE clause by beginning it with
      ' ' WHERE' and use the standard ' AND' between each phrase.
      If aList.Count > 0 Then
        strQuery &= " WHERE " & Join(aList.ToArray, " AND ")
      End If
      strQuery &= " ORDER BY " & GetSafeOrderBy(strOrderBy)

      ' Fill the dataset.
      Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
        sqlConnection.Open()

        Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
          sqlCommand.CommandTimeout = 30
          sqlCommand.Parameters.AddRange(aspParams)

          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            sqlAdapter.Fill(dsDataSet, "PosReceipts")
          End Using
        End Using

        sqlConnection.Close()
      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New System.ApplicationException( _
        "clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & _
        exc.Message, exc)
    End Try
  End Sub
  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Fill a DataSet with records for the table referred
  '''   to by this class, given the specified Primary Key
  ''' </summary>
  ''' <param name="dsDataSet">The DataSet to fill records.
  '''   The table ""PosReceipts"" is automatically added
  '''   to the DataSet if it does not exist.</param>
  ''' -------------------------------------------------------------------------------
  Friend Shared Sub Fill( _
    ByVal dsDataSet As DataSet, _
    ByVal strReceiptName As String _
  )
    ' As in GetDataSet, a Nothing strReceiptName fails as an unsupplied parameter instead of
    ' matching NULL.
    Try
      ' Initialize the query.
      Const strQuery As String = _
        "SELECT" & _
        " [ReceiptName]," & _
        " [ReceiptSortOrder]," & _
        " [ReceiptXslt]" & _
        " FROM [PosReceipts]" & _
        " WHERE [ReceiptName] = @ReceiptName"

      ' Fill the dataset.
      Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
        sqlConnection.Open()

        Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
          sqlCommand.CommandTimeout = 30
          sqlCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)

          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            sqlAdapter.Fill(dsDataSet, "PosReceipts")
          End Using
        End Using

        sqlConnection.Close()
      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New System.ApplicationException( _
        "clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & _
        exc.Message, _
        exc)
    End Try
  End Sub
  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Fill a DataSet with records for the table referred
  '''   to by this class, given the specified Primary Key
  '''   sorted by one or more columns.
  ''' </summary>
  ''' <param name="dsDataSet">The DataSet to fill records.
  '''   The table ""PosReceipts"" is automatically added
  '''   to the DataSet if it does not exist.</param>
  ''' <param name="strOrderBy">The column name for the column to sort by.
  '''   For multiple sort columns, separte with commas.</param>
  ''' <param name="strReceiptName">Member of primary key to use for retrieval.</param>
  ''' -------------------------------------------------------------------------------
  Friend Shared Sub FillSort( _
    ByVal dsDataSet As DataSet, _
    ByVal strOrderBy As String, _
    ByVal strReceiptName As String _
  )
    Try
      ' Initialize the query.
      Dim strQuery As String = _
        "SELECT" & _
        " [ReceiptName]," & _
        " [ReceiptSortOrder]," & _
        " [ReceiptXslt]" & _
        " FROM [PosReceipts]" & _
        " WHERE [ReceiptName] = @ReceiptName" & _
        " ORDER BY " & GetSafeOrderBy(strOrderBy)

      ' Fill the dataset.
      Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
        sqlConnection.Open()

        Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
          sqlCommand.CommandTimeout = 30
          sqlCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)

          Using sqlAdapter As New SqlDataAdapter(sqlCommand)
            sqlAdapter.Fill(dsDataSet, "PosReceipts")
          End Using
        End Using

        sqlConnection.Close()
      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New System.ApplicationException( _
        "clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & _
        exc.Message, _
        exc)
    End Try
  End Sub
#End Region
#Region " Methods: Public - Fill Dataset on a Given Connection "
  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Fill a DataSet with all records for the table referred
  '''   to by this class.
  ''' </summary>
  ''' <param name="dsDataSet">The DataSet to fill records.
  '''   The table "PosReceipts" is automatically added
  '''   to the DataSet if it does not exist.</param>
  ''' <param name="scConnection">The SqlConnection to use for the duration of this
  '''   operation.</param>
  ''' -------------------------------------------------------------------------------
  Friend Shared Sub Fill( _
    ByVal dsDataSet As DataSet, _
    scConnection As SqlConnection _
  )
    ' No transaction is set on the command, so this fails if scConnection has a pending
    ' transaction. A closed connection is opened and closed by Fill, and an open one stays open.
    Try
      ' Initialize the query.
      Const strQuery As String = _
        "SELECT" & _
        " [ReceiptName]," & _
        " [ReceiptSortOrder]," & _
        " [ReceiptXslt]" & _
        " FROM [PosReceipts]"

      ' Fill the dataset.
      Using sqlCommand As New SqlCommand(strQuery, scConnection)
        sqlCommand.CommandTimeout = 30

        Using sqlAdapter As New SqlDataAdapter(sqlCommand)
          sqlAdapter.Fill(dsDataSet, "PosReceipts")
        End Using
      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New System.ApplicationException( _
        "clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & _
        exc.Message, _
        exc)
    End Try
  End Sub
  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Fill a DataSet with all records for the table referred
  '''   to by this class, sorted by one or more columns.
  ''' </summary>
  ''' <param name="dsDataSet">The DataSet to fill records.
  '''   The table "PosReceipts" is automatically added
  '''   to the DataSet if it does not exist.</param>
  ''' <param name="strOrderBy">The column name for the column to sort by.
  '''   For multiple sort columns, separte with commas.</param>
  ''' <param name="scConnection">The SqlConnection to use for the duration of this
  '''   operation.</param>
  ''' -------------------------------------------------------------------------------
  Friend Shared Sub FillSort( _
    ByVal dsDataSet As DataSet, _
    strOrderBy As String, _
    ByVal scConnection As SqlConnection _
  )
    ' The sort expression is checked before the command runs, so an invalid sort never reaches
    ' scConnection.
    Try
      ' Initialize the query.
      Dim strQuery As String = _
        "SELECT" & _
        " [ReceiptName]," & _
        " [ReceiptSortOrder]," & _
        " [ReceiptXslt]" & _
        " FROM [PosReceipts]" & _
        " ORDER BY " & GetSafeOrderBy(strOrderBy)

      ' Fill the dataset.
      Using sqlCommand As New SqlCommand(strQuery, scConnection)
        sqlCommand.CommandTimeout = 30

        Using sqlAdapter As New SqlDataAdapter(sqlCommand)
          sqlAdapter.Fill(dsDataSet, "PosReceipts")
        End Using
      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New System.ApplicationException( _
        "clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & _
        exc.Message, _
        exc)
    End Try
  End Sub
  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Fill a DataSet with records from
  '''   the table referred to by this class.
  ''' </summary>
  ''' <param name="dsDataSet">The DataSet to fill records.
  '''   The table "PosReceipts" is automatically added
  '''   to the DataSet if it does not exist.</param>
  ''' <param name="aspParams">Array of search parameters for this query.
  '''   The parameters expected in the stored procedures or SQL statement
  '''   follow the columns for this table.</param>
  ''' <param name="scConnection">The SqlConnection to use for the duration of this
  '''   operation.</param>
  ''' -------------------------------------------------------------------------------
  Friend Shared Sub Fill( _
    ByVal dsDataSet As DataSet, _
    scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter _
  )
    ' Parameter names are turned into columns exactly as in the other parameter overloads. No
    ' transaction is attached, so scConnection must have no pending one.
    Try
      ' Initialize the query.
      Dim strQuery As String
      Dim aList As New List(Of String)
      strQuery = _
        "SELECT" & _
        " [ReceiptName]," & _
        " [ReceiptSortOrder]," & _
        " [ReceiptXslt]" & _
        " FROM [PosReceipts]"

      ' Build the where clauses and the parameters arrays.
      Dim sqlParam As SqlParameter
      For Each sqlParam In aspParams
        ' Parameter names must always start with the '@' character.
        If Not sqlParam.ParameterName.StartsWith("@") Then
          ' If the parameter name does not start with the '@' character then
          ' this is an internal application error.
          Throw New System.ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " + sqlParam.ParameterName)
        End If

        ' Store up the where clauses in the list of strings.
        aList.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
      Next

      ' Turn the list into a WHERE clause by beginning it with
      ' ' WHERE' and use the standard ' AND' between each phrase.
      If aList.Count > 0 Then
        strQuery &= " WHERE " & Join(aList.ToArray, " AND ")
      End If

      ' Fill the dataset.
      Using sqlCommand As New SqlCommand(strQuery, scConnection)
        sqlCommand.CommandTimeout = 30
        sqlCommand.Parameters.AddRange(aspParams)

        Using sqlAdapter As New SqlDataAdapter(sqlCommand)
          sqlAdapter.Fill(dsDataSet, "PosReceipts")
        End Using
      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New System.ApplicationException( _
        "clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & _
        exc.Message, exc)
    End Try
  End Sub
  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Fill a DataSet with records for the table referred
  '''   to by this class, given the specified parameters, 
  '''   sorted by one or more columns.
  ''' </summary>
  ''' <param name="dsDataSet">The DataSet to fill records.
  '''   The table "PosReceipts" is automatically added
  '''   to the DataSet if it does not exist.</param>
  ''' <param name="strOrderBy">The column name for the column to sort by.
  '''   For multiple sort columns, separate with commas.</param>
  ''' <param name="aspParams">Array of search parameters for this query.
  '''   The parameters expected in the stored procedures or SQL statement
  '''   follow the columns for this table.</param>
  ''' <param name="scConnection">The SqlConnection to use for the duration of this
  '''   operation.</param>
  ''' -------------------------------------------------------------------------------
  Friend Shared Sub FillSort( _
    ByVal dsDataSet As DataSet, _
    strOrderBy As String, _
    scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter _
  )
    Try
      ' Initialize the query.
      Dim strQuery As String
      Dim aList As New List(Of String)
      strQuery = _
        "SELECT" & _
        " [ReceiptName]," & _
        " [ReceiptSortOrder]," & _
        " [ReceiptXslt]" & _
        " FROM [PosReceipts]"

      ' Build the where clauses and the parameters arrays.
      Dim sqlParam As SqlParameter
      For Each sqlParam In aspParams
        ' Parameter names must always start with the '@' character.
        If Not sqlParam.ParameterName.StartsWith("@") Then
          ' If the parameter name does not start with the '@' character then
          ' this is an internal application error.
          Throw New System.ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " + sqlParam.ParameterName)
        End If

        ' Store up the where clauses in the list of strings.
        aList.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
      Next

      ' Turn the list into a WHERE clause by beginning it with
      ' ' WHERE' and use the standard ' AND' between each phrase.
      If aList.Count > 0 Then
        strQuery &= " WHERE " & Join(aList.ToArray, " AND ")
      End If
      strQuery &= " ORDER BY " & GetSafeOrderBy(strOrderBy)

      ' Fill the dataset.
      Using sqlCommand As New SqlCommand(strQuery, scConnection)
        sqlCommand.CommandTimeout = 30
        sqlCommand.Parameters.AddRange(aspParams)

        Using sqlAdapter As New SqlDataAdapter(sqlCommand)
          sqlAdapter.Fill(dsDataSet, "PosReceipts")
        End Using
      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New System.ApplicationException( _
        "clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & _
        exc.Message, exc)
    End Try
  End Sub
  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Fill a DataSet with records from
  '''   the table referred to by this class, selected
  '''   with a where condition that uses the LIKE
  '''   operator.
  ''' </summary>
  ''' <param name="dsDataSet">The DataSet to fill records.
  '''   The table "PosReceipts" is automatically added
  '''   to the DataSet if it does not exist.</param>
  ''' <param name="aspParams">Array of search parameters for this query.
  '''   The parameters expected in the stored procedures or SQL statement
  '''   follow the columns for this table.</param>
  ''' <param name="scConnection">The SqlConnection to use for the duration of this
  '''   operation.</param>
  ''' -------------------------------------------------------------------------------
  Friend Shared Sub FillLike( _
    ByVal dsDataSet As DataSet, _
    scConnection As SqlConnection, _
    ByVal ParamArray aspParams() As SqlParameter _
  )
    ' The caller's connection is used with no transaction, and String values get LIKE. The rules
    ' above for pending transactions and wildcards both apply.
    Try
      ' Initialize the query.
      Dim strQuery As String
      Dim aList As New List(Of String)
      strQuery = _
        "SELECT" & _
        " [ReceiptName]," & _
        " [ReceiptSortOrder]," & _
        " [ReceiptXslt]" & _
        " FROM [PosReceipts]"

      ' Build the where clauses and the parameters arrays.
      Dim sqlParam As SqlParameter
      For Each sqlParam In aspParams
        ' Parameter names must always start with the '@' character.
        If Not sqlParam.ParameterName.StartsWith("@") Then
          ' If the parameter name does not start with the '@' character then
          ' this is an internal application error.
          Throw New System.ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " + sqlParam.ParameterName)
        End If

        ' Is this a character field? If so we use LIKE instead of = operator.
        If TypeOf (sqlParam.Value) Is String Then
          ' Store up the where clauses in the list of strings.
          aList.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParam.ParameterName)
        Else
          ' Store up the where clauses in the list of strings.
          aList.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
        End If
      Next

      ' Turn the list into a WHERE clause by beginning it with
      ' ' WHERE' and use the standard ' AND' between each phrase.
      If aList.Count > 0 Then
        strQuery &= " WHERE " & Join(aList.ToArray, " AND ")
      End If

      ' Fill the dataset.
      Using sqlCommand As New SqlCommand(strQuery, scConnection)
        sqlCommand.CommandTimeout = 30
        sqlCommand.Parameters.AddRange(aspParams)

        Using sqlAdapter As New SqlDataAdapter(sqlCommand)
          sqlAdapter.Fill(dsDataSet, "PosReceipts")
        End Using
      End Using

    Catch exc As System.Threading.ThreadAbortException
      Throw

    Catch exc As Exception
      Throw New System.ApplicationException( _
        "clsDbPosReceipts.Fill: Error retrieving data from table ""PosReceipts"": " & _
        exc.Message, exc)
    End Try
  End Sub
#End Region
#Region " Methods: Private - Helpers "
  ''' -------------------------------------------------------------------------------
  ''' <summary>
  '''   Checks that a sort expression only names columns of this table,
  '''   each with an optional ASC or DESC direction.
  ''' </summary>
  ''' <param name="strOrderBy">The sort expression to check.</param>
  ''' <returns>The unchanged sort expression.</returns>
  ''' -------------------------------------------------------------------------------
  Private Shared Function GetSafeOrderBy( _
    ByVal strOrderBy As String _
  ) As String
    ' Null or empty text gives a term that leaves the rows unsorted.
    If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"

    ' This list must match the columns selected by every query in this class. A column added to
    ' the SELECT lists cannot be sorted on until it is added here.
    Dim astrColumns() As String = {"ReceiptName", "ReceiptSortOrder", "ReceiptXslt"}
    ' A trailing or doubled comma produces an empty part. That part has zero words and throws,
    ' so "ReceiptName," is rejected.
    For Each strPart As String In strOrderBy.Split(","c)
      ' Only spaces and tabs separate words. A line break inside a part keeps it as one word,
      ' which matches no column and throws.
      Dim astrWords() As String = strPart.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
      ' Each comma-separated part must be one column name, optionally in brackets, followed by
      ' at most one ASC or DESC word. Names and directions are compared case-insensitively. For
      ' example "receiptsortorder desc, [ReceiptName]" passes, but "ReceiptName DESC X" (three
      ' words) and "ReceiptXslt2" (no such column) both throw.
      If astrWords.Length = 0 OrElse astrWords.Length > 2 _
        OrElse Not astrColumns.Contains(astrWords(0).Trim(New Char() {"["c, "]"c}), StringComparer.OrdinalIgnoreCase) _
        OrElse (astrWords.Length = 2 AndAlso _
          Not astrWords(1).Equals("ASC", StringComparison.OrdinalIgnoreCase) AndAlso _
          Not astrWords(1).Equals("DESC", StringComparison.OrdinalIgnoreCase)) Then
        Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
      End If
    Next

    ' The text is returned exactly as given, not rebuilt from the parts. The caller's spacing,
    ' casing and brackets therefore reach the ORDER BY clause unchanged, and the check above is
    ' the only thing between this text and the SQL.
    Return strOrderBy
  End Function
#End Region

End Class
