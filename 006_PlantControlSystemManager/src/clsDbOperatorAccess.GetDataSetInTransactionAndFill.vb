Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbOperatorAccess

  ''' <summary>
  '''   Retrieve records from "OperatorAccess" as a dataset, using the
  '''   specified <paramref name="scConnection">connection</paramref> and
  '''   <paramref name="stTransaction">transaction</paramref>, where the columns
  '''   match the listed <paramref name="aspParams">parameters</paramref>.
  ''' </summary>
  ''' <param name="scConnection">
  '''   The <see cref="SqlConnection"/> to use.
  ''' </param>
  ''' <param name="stTransaction">
  '''   The optional <see cref="SqlTransaction"/> to use.
  ''' </param>
  ''' <param name="aspParams">
  '''   The <see cref="SqlParameter">parameters</see> listing the columns and
  '''   values to use as conditions for the WHERE SQL clause. Columns with
  '''   string values are compared with the LIKE operator instead of the
  '''   '=' comparison operator.
  ''' </param>
  ''' <returns>
  '''   A <see cref="clsDsOperatorAccess"/> dataset containing the requested
  '''   records from "OperatorAccess".
  ''' </returns>
  ''' <exception cref="ApplicationException">
  '''   If an exception occurs retrieving the records, e.g. because the table or
  '''   column names are incorrect for the version of the class.
  ''' </exception>
  Friend Shared Function GetDataSetLike( _
      scConnection As SqlConnection, _
      stTransaction As SqlTransaction, _
      ParamArray aspParams() As SqlParameter) As clsDsOperatorAccess

    ' The operator is chosen by the runtime type of Value. Only a String gets LIKE, so '%' and '_'
    ' in it act as wildcards, and "AB%" matches every value starting with AB. Int16, Int64, DBNull
    ' or Nothing values get '='. stTransaction may be Nothing. When given, it must belong to
    ' scConnection, and it must be given if scConnection has a pending transaction.
    Try
      ' Build list of SqlParameters to be put in SELECT WHERE clause.
      Dim lsWhere As New List(Of String)
      ' Each parameter becomes one condition named after itself without the '@', so the parameter
      ' name has to equal the column name. Trim removes '@' from both ends. For example
      ' "@fldOperatorCode" with a String value gives "[fldOperatorCode] LIKE @fldOperatorCode".
      ' Only the leading '@' is checked; a misspelt column reaches SQL Server and comes back as
      ' the wrapped ApplicationException below. Conditions are joined with AND. With no parameters
      ' the WHERE clause is left off and every row is returned.
      Dim spParam As SqlParameter

      ' Build the SQL SELECT statement to retrieve the "OperatorAccess" data.
      Dim strSql As String = _
          "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
          "FROM [OperatorAccess]"

      ' Add column search values.
      For Each spParam In aspParams

        ' Check that the parameter names match the column names and that they
        ' have a leading at-sign ('@').
        If Not spParam.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException("Parameter name missing leading " & _
                "'@'. Parameter: " & spParam.ParameterName)

        ' Determine if the searched value is a string.
        If TypeOf spParam.Value Is String Then

          ' Add parameter name to list for WHERE clause, side by side with the
          ' corresponding column name. Use LIKE instead of '=' if string.
          lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] LIKE " & spParam.ParameterName)

        Else
          ' Add parameter name to list for WHERE clause, side by side with the
          ' corresponding column name. Use '=' otherwise.
          lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)
        End If

      Next

      ' Add WHERE-clause, if any.
      If lsWhere.Count > 0 Then strSql &= " WHERE " & _
          Join(lsWhere.ToArray(), " AND ")

      ' Open Command object with SELECT command.
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

        ' This matches the SqlCommand default of 30 seconds. A value of 0 would wait without
        ' limit.
        scCommand.CommandTimeout = 30 ' 30 seconds

        ' Add SqlParamters.
        scCommand.Parameters.AddRange(aspParams)

        ' Open DataAdapter in order to fill DataSet with records.
        Using daOperatorAccess As New SqlDataAdapter(scCommand)

          ' Return filled dataset to the caller.
          GetDataSetLike = New clsDsOperatorAccess()
          ' The caller's SqlParameter objects were attached to this command above. A SqlParameter
          ' can belong to only one SqlParameterCollection, so the same instances cannot be
          ' attached to another command at the same time. The new dataset reaches the caller only
          ' if Fill completes; any failure leaves through the Catch below.
          daOperatorAccess.Fill(GetDataSetLike, "OperatorAccess")

        End Using
      End Using

      ' Report any errors.
    Catch exp As Threading.ThreadAbortException
      ' This handler has to stay ahead of Catch Exception, which would otherwise take it.
      ' Rethrowing with Throw keeps the abort as its own type instead of turning it into an
      ' ApplicationException.
      Throw ' do not report on thread abort
    Catch exp As Exception
      ' Every other failure is rethrown as ApplicationException with the original as
      ' InnerException. This includes the '@' check thrown inside this Try, which ends up wrapped
      ' twice, and any SqlException. Callers that need the server error number have to look at
      ' InnerException.
      Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: " & _
          "Error retrieving data from table ""OperatorAccess"": " & _
          exp.Message, exp)
    End Try

  End Function


  ''' <summary>
  '''   Retrieve records from "OperatorAccess" as a dataset, using the
  '''   specified <paramref name="scConnection">connection</paramref> and
  '''   <paramref name="stTransaction">transaction</paramref>, where the columns
  '''   match the listed <paramref name="aspParams">parameters</paramref>.
  ''' </summary>
  ''' <param name="strOrderBy">
  '''    The column name to sort on.
  ''' </param>
  ''' <param name="scConnection">
  '''   The <see cref="SqlConnection"/> to use.
  ''' </param>
  ''' <param name="stTransaction">
  '''   The optional <see cref="SqlTransaction"/> to use.
  ''' </param>
  ''' <param name="aspParams">
  '''   The <see cref="SqlParameter">parameters</see> listing the columns and
  '''   values to use as conditions for the WHERE SQL clause. Columns with
  '''   string values are compared with the LIKE operator instead of the
  '''   '=' comparison operator.
  ''' </param>
  ''' <returns>
  '''   A <see cref="clsDsOperatorAccess"/> dataset containing the requested
  '''   records from "OperatorAccess".
  ''' </returns>
  ''' <exception cref="ApplicationException">
  '''   If an exception occurs retrieving the records, e.g. because the table or
  '''   column names are incorrect for the version of the class.
  ''' </exception>
  Friend Shared Function GetDataSetLikeSort( _
      strOrderBy As String, _
      scConnection As SqlConnection, _
      stTransaction As SqlTransaction, _
      ParamArray aspParams() As SqlParameter) As clsDsOperatorAccess

    ' The WHERE clause is built the same way as in GetDataSetLike, with the same String-means-LIKE
    ' rule. ORDER BY is appended after WHERE, as SQL requires. The sort text goes through
    ' SafeOrderBy, so a Nothing, empty or malformed list throws instead of returning unsorted
    ' rows.
    Try
      ' Build list of SqlParameters to be put in SELECT WHERE clause.
      Dim lsWhere As New List(Of String)
      Dim spParam As SqlParameter

      ' Build the SQL SELECT statement to retrieve the "OperatorAccess" data.
      Dim strSql As String = _
          "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
          "FROM [OperatorAccess]"

      ' Add column search values.
      For Each spParam In aspParams

        ' Check that the parameter names match the column names and that they
        ' have a leading at-sign ('@').
        If Not spParam.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException("Parameter name missing leading " & _
                "'@'. Parameter: " & spParam.ParameterName)

        ' Determine if the searched value is a string.
        If TypeOf spParam.Value Is String Then

          ' Add parameter name to list for WHERE clause, side by side with the
          ' corresponding column name. Use LIKE instead of '=' if string.
          lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] LIKE " & spParam.ParameterName)

        Else
          ' Add parameter name to list for WHERE clause, side by side with the
          ' corresponding column name. Use '=' otherwise.
          lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)
        End If

      Next

      ' Add WHERE-clause, if any.
      If lsWhere.Count > 0 Then strSql &= " WHERE " & _
          Join(lsWhere.ToArray(), " AND ")

      ' Add ORDER BY-clause.
      strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

      ' Open Command object with SELECT command.
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

        scCommand.CommandTimeout = 30 ' 30 seconds

        ' Add SqlParamters.
        scCommand.Parameters.AddRange(aspParams)

        ' Open DataAdapter in order to fill DataSet with records.
        Using daOperatorAccess As New SqlDataAdapter(scCommand)

          ' Return filled dataset to the caller.
          GetDataSetLikeSort = New clsDsOperatorAccess()
          daOperatorAccess.Fill(GetDataSetLikeSort, "OperatorAccess")

        End Using
      End Using

      ' Report any errors.
    Catch exp As Threading.ThreadAbortException
      Throw ' do not report on thread abort
    Catch exp As Exception
      Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: " & _
          "Error retrieving data from table ""OperatorAccess"": " & _
          exp.Message, exp)
    End Try

  End Function


  ''' <summary>
  '''   Retrieve records from "OperatorAccess" as a dataset, using the 
  '''   specified <paramref name="scConnection">connection</paramref> and 
  '''   <paramref name="stTransaction">transaction</paramref>, where 
  '''   <paramref name="shtfldOperatorCode"/>, and <paramref name="lngfldAccessID"/>
  '''   match the specified key values.
  ''' </summary>
  ''' <param name="scConnection">
  '''   The <see cref="SqlConnection"/> to use.
  ''' </param>
  ''' <param name="stTransaction">
  '''   The optional <see cref="SqlTransaction"/> to use.
  ''' </param>
  ''' <param name="shtfldOperatorCode">
  '''   The key value to filter the records on.
  ''' </param>
  ''' <param name="lngfldAccessID">
  '''   The key value to filter the records on.
  ''' </param>
  ''' <returns>
  '''   A <see cref="clsDsOperatorAccess"/> dataset containing the requested
  '''   records from "OperatorAccess".
  ''' </returns>
  ''' <exception cref="ApplicationException">
  '''   If an exception occurs retrieving the records, e.g. because the table or 
  '''   column names are incorrect for the version of the class.
  ''' </exception>
  Friend Shared Function GetDataSet( _
      scConnection As SqlConnection, _
      stTransaction As SqlTransaction, _
      shtfldOperatorCode As Int16, _
      lngfldAccessID As Int64) As clsDsOperatorAccess

    ' Both key columns are always compared with '=', so a key pair with no row gives an empty
    ' "OperatorAccess" table, not an exception.
    Try
      ' Build the SQL SELECT statement.
      Dim strSql As String = _
          "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
          "FROM [OperatorAccess]" & _
          " WHERE [fldOperatorCode] = @fldOperatorCode" & _
          " AND [fldAccessID] = @fldAccessID"

      ' Open Command object with SELECT command.
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

        scCommand.CommandTimeout = 30 ' 30 seconds

        ' Add SqlParamters.
        scCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
        ' AddWithValue infers the SQL type from the CLR type: Int16 is sent as smallint and Int64
        ' as bigint. Changing the parameter types of this method changes what the server receives.
        scCommand.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

        ' Open DataAdapter in order to fill DataSet with records.
        Using daOperatorAccess As New SqlDataAdapter(scCommand)

          ' Return filled dataset to the caller.
          GetDataSet = New clsDsOperatorAccess()
          daOperatorAccess.Fill(GetDataSet, "OperatorAccess")

        End Using
      End Using

      ' Report any errors.
    Catch exp As Threading.ThreadAbortException
      Throw ' do not report on thread abort
    Catch exp As Exception
      Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: " & _
          "Error retrieving data from table ""OperatorAccess"": " & exp.Message, exp)
    End Try

  End Function


  ''' <summary>
  '''   Retrieves a single record from "OperatorAccess", based on the 
  '''   specified <paramref name="shtfldOperatorCode"/>, and <paramref name="lngfldAccessID"/>
  '''   key values.
  ''' </summary>
  ''' <param name="scConnection">The <see cref="SqlConnection"/> to use.</param>
  ''' <param name="stTransaction">
  '''   The optional <see cref="SqlTransaction"/> to use.
  ''' </param>
  ''' <param name="shtfldOperatorCode">The key of the record to retrieve.</param>
  ''' <param name="lngfldAccessID">The key of the record to retrieve.</param>
  ''' <returns>
  '''   A <see cref="clsDsOperatorAccess"/> dataset containing just the requested
  '''   record from "OperatorAccess".
  ''' </returns>
  ''' <exception cref="ApplicationException">
  '''   Thrown if a database error occurs.
  ''' </exception>
  Friend Shared Function GetRecord( _
      scConnection As SqlConnection, _
      stTransaction As SqlTransaction, _
      shtfldOperatorCode As Int16, _
      lngfldAccessID As Int64) As clsDsOperatorAccess

    ' This runs the same query with the same parameters as the keyed GetDataSet; only the prefix
    ' of the error message differs.
    Try
      ' Build the SQL SELECT statement.
      Dim strSql As String = _
          "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
          "FROM [OperatorAccess]" & _
          " WHERE [fldOperatorCode] = @fldOperatorCode" & _
          " AND [fldAccessID] = @fldAccessID"

      ' Open Command object with SELECT command.
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

        scCommand.CommandTimeout = 30 ' 30 seconds

        ' Add SqlParamters.
        scCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
        scCommand.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

        ' Open DataAdapter in order to fill DataSet with records.
        Using daOperatorAccess As New SqlDataAdapter(scCommand)

          ' Return filled dataset to the caller.
          GetRecord = New clsDsOperatorAccess()
          daOperatorAccess.Fill(GetRecord, "OperatorAccess")

        End Using
      End Using

      ' Report any errors.
    Catch exp As Threading.ThreadAbortException
      Throw ' do not report on thread abort
    Catch exp As Exception
      Throw New ApplicationException("clsDbOperatorAccess.GetRecord: " & _
          "Error retrieving data from table ""OperatorAccess"": " & _
          exp.Message, exp)
    End Try

  End Function


  ''' <summary>
  '''   Retrieve records from "OperatorAccess" as a dataset, using the
  '''   specified <paramref name="scConnection">connection</paramref> and
  '''   <paramref name="stTransaction">transaction</paramref>, where the columns
  '''   match the listed <paramref name="aspParams">parameters</paramref>.
  ''' </summary>
  ''' <param name="scConnection">
  '''   The <see cref="SqlConnection"/> to use.
  ''' </param>
  ''' <param name="stTransaction">
  '''   The optional <see cref="SqlTransaction"/> to use.
  ''' </param>
  ''' <param name="aspParams">
  '''   The <see cref="SqlParameter">parameters</see> listing the columns and
  '''   values to use as conditions for the WHERE SQL clause.
  ''' </param>
  ''' <returns>
  '''   A <see cref="clsDsOperatorAccess"/> dataset containing the requested
  '''   records from "OperatorAccess".
  ''' </returns>
  ''' <exception cref="ApplicationException">
  '''   If an exception occurs retrieving the records, e.g. because the table or
  '''   column names are incorrect for the version of the class.
  ''' </exception>
  Friend Shared Function GetRecord( _
      scConnection As SqlConnection, _
      stTransaction As SqlTransaction, _
      ParamArray aspParams() As SqlParameter) As clsDsOperatorAccess

    ' Unlike GetRecordLike, every condition here uses '=' whatever the value type. A String
    ' containing '%' is therefore matched literally, not as a pattern.
    Try
      ' Build list of SqlParameters to be put in SELECT WHERE clause.
      Dim lsWhere As New List(Of String)
      Dim spParam As SqlParameter

      ' Build the SQL SELECT statement to retrieve the "OperatorAccess" data.
      Dim strSql As String = _
          "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
          "FROM [OperatorAccess]"

      ' Add column search values.
      For Each spParam In aspParams

        ' Check that the parameter names match the column names and that they
        ' have a leading at-sign ('@').
        If Not spParam.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException("Parameter name missing leading " & _
                "'@'. Parameter: " & spParam.ParameterName)

        ' Add parameter name to list for WHERE clause, side by side with the
        ' corresponding column name.
        lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)

      Next

      ' Add WHERE-clause, if any.
      If lsWhere.Count > 0 Then strSql &= " WHERE " & _
          Join(lsWhere.ToArray(), " AND ")

      ' Open Command object with SELECT command.
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

        scCommand.CommandTimeout = 30 ' 30 seconds

        ' Add SqlParamters.
        scCommand.Parameters.AddRange(aspParams)

        ' Open DataAdapter in order to fill DataSet with records.
        Using daAccessOperator As New SqlDataAdapter(scCommand)

          ' Return filled dataset to the caller.
          GetRecord = New clsDsOperatorAccess()
          daAccessOperator.Fill(GetRecord, "OperatorAccess")

        End Using
      End Using

      ' Report any errors.
    Catch exp As Threading.ThreadAbortException
      Throw ' do not report on thread abort
    Catch exp As Exception
      Throw New ApplicationException("clsDbOperatorAccess.GetRecord: " & _
          "Error retrieving data from table ""OperatorAccess"": " & _
          exp.Message, exp)
    End Try

  End Function


  ''' <summary>
  '''   Retrieve records from "OperatorAccess" as a dataset, using the
  '''   specified <paramref name="scConnection">connection</paramref> and
  '''   <paramref name="stTransaction">transaction</paramref>, where the columns
  '''   match the listed <paramref name="aspParams">parameters</paramref>.
  ''' </summary>
  ''' <param name="scConnection">
  '''   The <see cref="SqlConnection"/> to use.
  ''' </param>
  ''' <param name="stTransaction">
  '''   The optional <see cref="SqlTransaction"/> to use.
  ''' </param>
  ''' <param name="aspParams">
  '''   The <see cref="SqlParameter">parameters</see> listing the columns and
  '''   values to use as conditions for the WHERE SQL clause. Columns with
  '''   string values are compared with the LIKE operator instead of the
  '''   '=' comparison operator.
  ''' </param>
  ''' <returns>
  '''   A <see cref="clsDsOperatorAccess"/> dataset containing the requested
  '''   records from "OperatorAccess".
  ''' </returns>
  ''' <exception cref="ApplicationException">
  '''   If an exception occurs retrieving the records, e.g. because the table or
  '''   column names are incorrect for the version of the class.
  ''' </exception>
  Friend Shared Function GetRecordLike( _
      scConnection As SqlConnection, _
      stTransaction As SqlTransaction, _
      ParamArray aspParams() As SqlParameter) As clsDsOperatorAccess

    ' This behaves like GetDataSetLike: String values are matched with LIKE, all others with '='.
    Try
      ' Build list of SqlParameters to be put in SELECT WHERE clause.
      Dim lsWhere As New List(Of String)
      Dim spParam As SqlParameter

      ' Build the SQL SELECT statement to retrieve the "OperatorAccess" data.
      Dim strSql As String = _
          "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
          "FROM [OperatorAccess]"

      ' Add column search values.
      For Each spParam In aspParams

        ' Check that the parameter names match the column names and that they
        ' have a leading at-sign ('@').
        If Not spParam.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException("Parameter name missing leading " & _
                "'@'. Parameter: " & spParam.ParameterName)

        ' Determine if the searched value is a string.
        If TypeOf spParam.Value Is String Then

          ' Add parameter name to list for WHERE clause, side by side with the
          ' corresponding column name. Use LIKE instead of '=' if string.
          lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] LIKE " & spParam.ParameterName)

        Else
          ' Add parameter name to list for WHERE clause, side by side with the
          ' corresponding column name. Use '=' otherwise.
          lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)
        End If

      Next

      ' Add WHERE-clause, if any.
      If lsWhere.Count > 0 Then strSql &= " WHERE " & _
          Join(lsWhere.ToArray(), " AND ")

      ' Open Command object with SELECT command.
      Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

        scCommand.CommandTimeout = 30 ' 30 seconds

        ' Add SqlParamters.
        scCommand.Parameters.AddRange(aspParams)

        ' Open DataAdapter in order to fill DataSet with records.
        Using daGroup As New SqlDataAdapter(scCommand)

          ' Return filled dataset to the caller.
          GetRecordLike = New clsDsOperatorAccess()
          daGroup.Fill(GetRecordLike, "OperatorAccess")

        End Using
      End Using

      ' Report any errors.
    Catch exp As Threading.ThreadAbortException
      Throw ' do not report on thread abort
    Catch exp As Exception
      Throw New ApplicationException("clsDbOperatorAccess.GetRecord: " & _
          "Error retrieving data from table ""OperatorAccess"": " & _
          exp.Message, exp)
    End Try

  End Function


  ''' <summary>
  '''    Fill all the records of an existing 
  '''    <paramref name="dsDataSet">OperatorAccess dataset</paramref>
  '''   with records from a the DataBase 
  '''    using a connection created automaticly for the usage.    
  ''' </summary>
  ''' <param name="dsDataSet">
  '''   The <see cref="DataTable"/> to fill with records.
  ''' </param> 
  ''' <exception cref="ApplicationException">
  '''   If an exception occurs filling the dataset, e.g. because the table or
  '''   column names are incorrect for the version of the class.
  ''' </exception>
  Friend Shared Sub Fill(dsDataSet As DataSet)

    ' This overload opens and disposes its own connection from
    ' modGlobals.Connection.PcsConnectionString, so it can never take part in a caller's
    ' transaction.
    Try
      ' Build the SQL SELECT statement.
      Dim strSql As String = _
          "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
          "FROM [OperatorAccess]"

      ' Open Command object with SELECT command.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30 ' 30 seconds

          ' Open DataAdapter in order to fill DataSet with records.
          Using daOperatorAccess As New SqlDataAdapter(scCommand)

            ' Rows go into the dataset's "OperatorAccess" table, which is created if absent. On a
            ' table without a primary key, every call appends another full copy of the rows. With
            ' a key, rows that match are refreshed in place.
            daOperatorAccess.Fill(dsDataSet, "OperatorAccess")

          End Using
        End Using
        ' Dispose at End Using also closes the connection. That covers the path where Fill throws
        ' and this line is skipped.
        scConnection.Close()
      End Using

    Catch exp As Threading.ThreadAbortException
      Throw ' do not report on thread abort
    Catch exp As Exception
      Throw New ApplicationException("clsDbOperatorAccess.Fill: " & _
          "Error retrieving data from table ""OperatorAccess"": " & _
          exp.Message, exp)
    End Try

  End Sub

  ''' <summary>
  '''   Fill all the records of an existing 
  '''    <paramref name="dsDataSet">OperatorAccess dataset</paramref>
  '''   With records from a the DataBase 
  '''    using a connection created automaticly for the usage.  
  ''' </summary>
  ''' <param name="strOrderBy">
  '''    The column name to sort on.
  ''' </param>
  ''' <param name="dsDataSet">
  '''   The <see cref="DataTable"/> to fill with records.
  ''' </param>
  ''' <exception cref="ApplicationException">
  '''   If an exception occurs filling the dataset, e.g. because the table or
  '''   column names are incorrect for the version of the class.
  ''' </exception>
  Friend Overloads Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String)

    ' The sort text is checked while the SQL string is built, before the Using block, so an
    ' invalid list throws before any connection is opened.
    Try
      ' Build the SQL SELECT statement.
      Dim strSql As String = _
          "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
          "FROM [OperatorAccess]" & _
      " ORDER BY " & SafeOrderBy(strOrderBy)

      ' Open Command object with SELECT command.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 30 ' 30 seconds

          ' Open DataAdapter in order to fill DataSet with records.
          Using daOperatorAccess As New SqlDataAdapter(scCommand)

            daOperatorAccess.Fill(dsDataSet, "OperatorAccess")

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exp As Threading.ThreadAbortException
      Throw ' do not report on thread abort
    Catch exp As Exception
      Throw New ApplicationException("clsDbOperatorAccess.Fill: " & _
          "Error retrieving data from table ""OperatorAccess"": " & _
          exp.Message, exp)
    End Try

  End Sub

  ''' <summary>
  '''    Fill records of a specifide <paramref name="dsDataSet">OperatorAccess dataset</paramref>
  '''    using a connection created automaticly for the usage, 
  '''    where the columns
  '''    match the listed <paramref name="aspParams">parameters</paramref>.
  ''' </summary>
  ''' <param name="dsDataSet">
  '''   The <see cref="DataTable"/> to fill with records.
  ''' </param>
  ''' <exception cref="ApplicationException">
  '''   If an exception occurs filling the dataset, e.g. because the table or
  '''   column names are incorrect for the version of the class.
  ''' </exception>
  Friend Shared Sub Fill( _
    dsDataSet As DataSet, _
    ParamArray aspParams As SqlParameter())

    ' Every condition uses '=' here, whatever the value type; FillLike is the overload that turns
    ' String values into LIKE patterns.
    Try
      ' Build list of SqlParameters to be put in SELECT WHERE clause.
      Dim lsWhere As New List(Of String)
      Dim spParam As SqlParameter

      ' Build the SQL SELECT statement for "OperatorAccess" table.
      Dim strSql As String = _
          "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
          "FROM [OperatorAccess]"

      ' Add column search values.
      For Each spParam In aspParams

        ' Check that the parameter names match the column names and that they
        ' have a leading at-sign ('@').
        If Not spParam.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException("Parameter name missing leading " & _
                "'@'. Parameter: " & spParam.ParameterName)

        ' Add parameter name to list for WHERE clause.
        lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)

      Next

      ' Add WHERE-clause, if any.
      If lsWhere.Count > 0 Then strSql &= " WHERE " & _
          Join(lsWhere.ToArray(), " AND ")

      ' Open Connection and Command object with SELECT command.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

          scCommand.CommandTimeout = 30 ' 30 seconds

          ' Add SqlParamters.
          scCommand.Parameters.AddRange(aspParams)

          ' Open DataAdapter in order to fill DataSet with records.
          Using daOperatorAccess As New SqlDataAdapter(scCommand)

            ' The caller's SqlParameter objects now belong to this command's collection. Callers
            ' need fresh instances if they run another command with the same parameters at the
            ' same time.
            daOperatorAccess.Fill(dsDataSet, "OperatorAccess")

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exp As Threading.ThreadAbortException
      Throw ' do not report on thread abort
    Catch exp As Exception
      Throw New ApplicationException("clsDbOperatorAccess.Fill: " & _
          "Error retrieving data from table ""OperatorAccess"": " & _
          exp.Message, exp)
    End Try

  End Sub

  ''' <summary>
  '''    Fill records of a specifide <paramref name="dsDataSet">OperatorAccess dataset</paramref>
  '''    using a connection created automaticly for the usage, 
  '''    Sort the result according to <paramref name="strOrderBy">strOrderBy </paramref> ,where the columns
  '''    match the listed <paramref name="aspParams">parameters</paramref>.
  ''' </summary>
  ''' <param name="strOrderBy">
  '''    The column name to sort on.
  ''' </param>
  ''' <param name="dsDataSet">
  '''   The <see cref="DataTable"/> to fill with records.
  ''' </param>
  ''' <exception cref="ApplicationException">
  '''   If an exception occurs filling the dataset, e.g. because the table or
  '''   column names are incorrect for the version of the class.
  ''' </exception>
  Friend Overloads Shared Sub FillSort( _
    dsDataSet As DataSet, _
    strOrderBy As String, _
    ParamArray aspParams As SqlParameter())

    ' Conditions use '=' as in Fill, and ORDER BY follows the WHERE clause. A rejected sort list
    ' throws before the connection is opened.
    Try
      ' Build list of SqlParameters to be put in SELECT WHERE clause.
      Dim lsWhere As New List(Of String)
      Dim spParam As SqlParameter

      ' Build the SQL SELECT statement for "OperatorAccess" table.
      Dim strSql As String = _
          "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
          "FROM [OperatorAccess]"

      ' Add column search values.
      For Each spParam In aspParams

        ' Check that the parameter names match the column names and that they
        ' have a leading at-sign ('@').
        If Not spParam.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException("Parameter name missing leading " & _
                "'@'. Parameter: " & spParam.ParameterName)

        ' Add parameter name to list for WHERE clause.
        lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)

      Next

      ' Add WHERE-clause, if any.
      If lsWhere.Count > 0 Then strSql &= " WHERE " & _
          Join(lsWhere.ToArray(), " AND ")

      ' Add ORDER BY-clause.
      strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

      ' Open Connection and Command object with SELECT command.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

          scCommand.CommandTimeout = 30 ' 30 seconds

          ' Add SqlParamters.
          scCommand.Parameters.AddRange(aspParams)

          ' Open DataAdapter in order to fill DataSet with records.
          Using daOperatorAccess As New SqlDataAdapter(scCommand)

            daOperatorAccess.Fill(dsDataSet, "OperatorAccess")

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exp As Threading.ThreadAbortException
      Throw ' do not report on thread abort
    Catch exp As Exception
      Throw New ApplicationException("clsDbOperatorAccess.Fill: " & _
          "Error retrieving data from table ""OperatorAccess"": " & _
          exp.Message, exp)
    End Try

  End Sub

  ''' <summary>
  '''   Fill records of a specifide <paramref name="dsDataSet">OperatorAccess dataset</paramref>
  '''    using a connection created automaticly for the usage, 
  '''    where the columns
  '''    match the listed <paramref name="aspParams">parameters</paramref>.
  ''' </summary>
  ''' <param name="dsDataSet">
  '''   The <see cref="DataTable"/> to fill with records.
  ''' </param>
  ''' <exception cref="ApplicationException">
  '''   If an exception occurs filling the dataset, e.g. because the table or
  '''   column names are incorrect for the version of the class.
  ''' </exception>
  Friend Shared Sub FillLike( _
    dsDataSet As DataSet, _
    ParamArray aspParams As SqlParameter())

    ' Only String values become LIKE conditions. Numeric key values keep '=', so "%" has no effect
    ' on fldOperatorCode or fldAccessID unless it is passed as a String.
    Try
      ' Build list of SqlParameters to be put in SELECT WHERE clause.
      Dim lsWhere As New List(Of String)
      Dim spParam As SqlParameter

      ' Build the SQL SELECT statement for "OperatorAccess" table.
      Dim strSql As String = _
          "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
          "FROM [OperatorAccess]"

      ' Add column search values.
      For Each spParam In aspParams

        ' Check that the parameter names match the column names and that they
        ' have a leading at-sign ('@').
        If Not spParam.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException("Parameter name missing leading " & _
                "'@'. Parameter: " & spParam.ParameterName)

        ' Determine if the searched value is a string.
        If TypeOf spParam.Value Is String Then

          ' Add parameter name to list for WHERE clause, side by side with the
          ' corresponding column name. Use LIKE instead of '=' if string.
          lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] LIKE " & spParam.ParameterName)

        Else
          ' Add parameter name to list for WHERE clause, side by side with the
          ' corresponding column name. Use '=' otherwise.
          lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)
        End If

      Next

      ' Add WHERE-clause, if any.
      If lsWhere.Count > 0 Then strSql &= " WHERE " & _
          Join(lsWhere.ToArray(), " AND ")

      ' Open Connection and Command object with SELECT command.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

          scCommand.CommandTimeout = 30 ' 30 seconds

          ' Add SqlParamters.
          scCommand.Parameters.AddRange(aspParams)

          ' Open DataAdapter in order to fill DataSet with records.
          Using daOperatorAccess As New SqlDataAdapter(scCommand)

            daOperatorAccess.Fill(dsDataSet, "OperatorAccess")

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exp As Threading.ThreadAbortException
      Throw ' do not report on thread abort
    Catch exp As Exception
      Throw New ApplicationException("clsDbOperatorAccess.Fill: " & _
          "Error retrieving data from table ""OperatorAccess"": " & _
          exp.Message, exp)
    End Try

  End Sub

  ''' <summary>
  '''    Fill records of a specifide <paramref name="dsDataSet">OperatorAccess dataset</paramref>
  '''    using a connection created automaticly for the usage, 
  '''    Sort the result according to <paramref name="strOrderBy">strOrderBy </paramref> ,where the columns
  '''    match the listed <paramref name="aspParams">parameters</paramref>.
  ''' </summary>
  ''' <param name="strOrderBy">
  '''    The column name to sort on.
  ''' </param>
  ''' <param name="dsDataSet">
  '''   The <see cref="DataTable"/> to fill with records.
  ''' </param>
  ''' <exception cref="ApplicationException">
  '''   If an exception occurs filling the dataset, e.g. because the table or
  '''   column names are incorrect for the version of the class.
  ''' </exception>
  Friend Shared Sub FillLikeSort( _
    dsDataSet As DataSet, _
    strOrderBy As String, _
    ParamArray aspParams As SqlParameter())

    ' This combines the FillLike conditions with the FillSort ordering. The sort list is checked
    ' before the connection is opened.
    Try
      ' Build list of SqlParameters to be put in SELECT WHERE clause.
      Dim lsWhere As New List(Of String)
      Dim spParam As SqlParameter

      ' Build the SQL SELECT statement for "OperatorAccess" table.
      Dim strSql As String = _
          "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
          "FROM [OperatorAccess]"

      ' Add column search values.
      For Each spParam In aspParams

        ' Check that the parameter names match the column names and that they
        ' have a leading at-sign ('@').
        If Not spParam.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException("Parameter name missing leading " & _
                "'@'. Parameter: " & spParam.ParameterName)

        ' Determine if the searched value is a string.
        If TypeOf spParam.Value Is String Then

          ' Add parameter name to list for WHERE clause, side by side with the
          ' corresponding column name. Use LIKE instead of '=' if string.
          lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] LIKE " & spParam.ParameterName)

        Else
          ' Add parameter name to list for WHERE clause, side by side with the
          ' corresponding column name. Use '=' otherwise.
          lsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
            "] = " & spParam.ParameterName)
        End If

      Next

      ' Add WHERE-clause, if any.
      If lsWhere.Count > 0 Then strSql &= " WHERE " & _
          Join(lsWhere.ToArray(), " AND ")

      ' Add ORDER BY-clause.
      strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

      ' Open Connection and Command object with SELECT command.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

          scCommand.CommandTimeout = 30 ' 30 seconds

          ' Add SqlParamters.
          scCommand.Parameters.AddRange(aspParams)

          ' Open DataAdapter in order to fill DataSet with records.
          Using daOperatorAccess As New SqlDataAdapter(scCommand)

            daOperatorAccess.Fill(dsDataSet, "OperatorAccess")

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exp As Threading.ThreadAbortException
      Throw ' do not report on thread abort
    Catch exp As Exception
      Throw New ApplicationException("clsDbOperatorAccess.Fill: " & _
          "Error retrieving data from table ""OperatorAccess"": " & _
          exp.Message, exp)
    End Try

  End Sub


  '''  <summary>
  '''    Retrieved records from "OperatorAccess" as a dataset, using a new 
  '''    connection, and fills the existing 
  '''    <paramref name="dsDataSet">OperatorAccess dataset</paramref>.
  '''    where <paramref name="shtfldOperatorCode"/>, and <paramref name="lngfldAccessID"/>
  '''    match the specified key values.
  '''  </summary>
  ''' <param name="dsDataSet">
  '''   The <see cref="DataTable"/> to fill with records.
  ''' </param> 
  Friend Shared Sub Fill(
      dsDataSet As DataSet,
      shtfldOperatorCode As Int16, _
      lngfldAccessID As Int64)

    ' This uses its own connection with both keys compared with '='. The parameter types follow
    ' the same AddWithValue inference as GetDataSet: smallint and bigint.
    Try
      ' Build the SQL SELECT statement.
      Dim strSql As String = _
          "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
          "FROM [OperatorAccess]" & _
          " WHERE [fldOperatorCode] = @fldOperatorCode" & _
          " AND [fldAccessID] = @fldAccessID"

      ' Open Command object with SELECT command.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)

          scCommand.CommandTimeout = 30 ' 30 seconds

          ' Add SqlParamters.
          scCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
          scCommand.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

          ' Open DataAdapter in order to fill DataSet with records.
          Using daOperatorAccess As New SqlDataAdapter(scCommand)

            daOperatorAccess.Fill(dsDataSet, "OperatorAccess")

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exp As Threading.ThreadAbortException
      Throw ' do not report on thread abort
    Catch exp As Exception
      Throw New ApplicationException("clsDbOperatorAccess.Fill: " & _
          "Error retrieving data from table ""OperatorAccess"": " & _
          exp.Message, exp)
    End Try

  End Sub

  '''  <summary>
  '''    Retrieved records from "OperatorAccess" as a dataset, using a new 
  '''    connection, and fills the existing 
  '''    <paramref name="dsDataSet">OperatorAccess dataset</paramref>.
  '''    where <paramref name="shtfldOperatorCode"/>, and <paramref name="lngfldAccessID"/>
  '''    match the specified key values. The data is sorted accroding to paramter
  '''    <paramref name="strOrderBy">strOrderBy </paramref> 
  '''  </summary>
  '''  <param name="strOrderBy">
  '''    The column name to sort on.
  '''  </param>
  ''' <param name="dsDataSet">
  '''   The <see cref="DataTable"/> to fill with records.
  ''' </param> 
  Friend Overloads Shared Sub FillSort(
      dsDataSet As DataSet,
      strOrderBy As String,
      shtfldOperatorCode As Int16, _
      lngfldAccessID As Int64)

    ' The ORDER BY applies only to the rows matching the single key pair. SafeOrderBy runs while
    ' the string is built, so a rejected list throws before the connection opens.
    Try
      ' Build the SQL SELECT statement.
      Dim strSql As String = _
          "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
          "FROM [OperatorAccess]" & _
          " WHERE [fldOperatorCode] = @fldOperatorCode" & _
          " AND [fldAccessID] = @fldAccessID" & _
      " ORDER BY " & SafeOrderBy(strOrderBy)

      ' Open Command object with SELECT command.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSql, scConnection)

          scCommand.CommandTimeout = 30 ' 30 seconds

          ' Add SqlParamters.
          scCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
          scCommand.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

          ' Open DataAdapter in order to fill DataSet with records.
          Using daOperatorAccess As New SqlDataAdapter(scCommand)

            daOperatorAccess.Fill(dsDataSet, "OperatorAccess")

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch exp As Threading.ThreadAbortException
      Throw ' do not report on thread abort
    Catch exp As Exception
      Throw New ApplicationException("clsDbOperatorAccess.Fill: " & _
          "Error retrieving data from table ""OperatorAccess"": " & _
          exp.Message, exp)
    End Try

  End Sub

  '''  <summary>
  '''    Retrieved records from "OperatorAccess" as a dataset, using the
  '''    specified connection, and fill the existing 
  '''    <paramref name="dsDataSet">OperatorAccess dataset</paramref>.
  '''     
  '''  </summary>
  ''' <param name="dsDataSet">
  '''   The <see cref="DataTable"/> to fill with records.
  ''' </param> 
  '''  <param name="scConnection">
  '''    The <see cref="SqlConnection"/> to use.
  '''  </param>
  Friend Shared Sub Fill( _
      dsDataSet As DataSet, _
      scConnection As SqlConnection)

    ' No transaction is set on this command. If scConnection has a pending local SqlTransaction,
    ' execution throws InvalidOperationException, which arrives wrapped. DataAdapter.Fill opens a
    ' closed connection and closes it again afterwards, and leaves an already open one open. The
    ' connection is never disposed here, because its lifetime belongs to the caller.
    Try
      ' Build the SQL SELECT statement.
      Dim strSql As String = _
          "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
          "FROM [OperatorAccess]"

      ' Open Command object with SELECT command.
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30 ' 30 seconds

        ' Open DataAdapter in order to fill DataSet with records.
        Using daOperatorAccess As New SqlDataAdapter(scCommand)

          ' Fill into the caller's dataset follows the same append-or-refresh rule as the other
          ' Fill overloads: rows append unless "OperatorAccess" has a primary key.
          daOperatorAccess.Fill(dsDataSet, "OperatorAccess")

        End Using
      End Using

      ' Report any errors.
    Catch exp As Threading.ThreadAbortException
      Throw ' do not report on thread abort
    Catch exp As Exception
      Throw New ApplicationException("clsDbOperatorAccess.Fill: " & _
          "Error retrieving data from table ""OperatorAccess"": " & _
          exp.Message, exp)
    End Try

  End Sub

  '''  <summary>
  '''    Retrieved records from "OperatorAccess" as a dataset, using the
  '''    specified connection, and fill the existing 
  '''    <paramref name="dsDataSet">OperatorAccess dataset</paramref>. Sort the
  '''    result according to <paramref name="strOrderBy">strOrderBy </paramref>  
  '''  </summary>
  '''  <param name="strOrderBy">
  '''    The column name to sort on.
  '''  </param>
  ''' <param name="dsDataSet">
  '''   The <see cref="DataTable"/> to fill with records.
  ''' </param> 
  '''  <param name="scConnection">
  '''    The <see cref="SqlConnection"/> to use.
  '''  </param>
  Friend Overloads Shared Sub FillSort( _
      dsDataSet As DataSet, _
      strOrderBy As String, _
      scConnection As SqlConnection)

    ' The connection and transaction rules are the same as for Fill(dsDataSet, scConnection).
    ' SafeOrderBy runs while the SQL string is built, so a rejected sort list throws before the
    ' command is created.
    Try
      ' Build the SQL SELECT statement.
      Dim strSql As String = _
          "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] " & _
          "FROM [OperatorAccess] ORDER BY " & SafeOrderBy(strOrderBy)

      ' Open Command object with SELECT command.
      Using scCommand As New SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 30 ' 30 seconds

        ' Open DataAdapter in order to fill DataSet with records.
        Using daOperatorAccess As New SqlDataAdapter(scCommand)

          ' The sorted order holds only for the rows added by this call. Rows already in the table
          ' keep their positions.
          daOperatorAccess.Fill(dsDataSet, "OperatorAccess")

        End Using
      End Using

      ' Report any errors.
    Catch exp As Threading.ThreadAbortException
      Throw ' do not report on thread abort
    Catch exp As Exception
      Throw New ApplicationException("clsDbOperatorAccess.Fill: " & _
          "Error retrieving data from table ""OperatorAccess"": " & _
          exp.Message, exp)
    End Try

  End Sub

  ''' <summary>
  '''   Checks that an ORDER BY list holds only column names, each optionally
  '''   followed by ASC or DESC.
  ''' </summary>
  ''' <param name="strOrderBy">The ORDER BY list to check.</param>
  ''' <returns>The unchanged ORDER BY list.</returns>
  ''' <exception cref="ApplicationException">
  '''   If the list holds anything other than column names and sort directions.
  ''' </exception>
  Private Shared Function SafeOrderBy(strOrderBy As String) As String

    ' Nothing is tested first because Regex.IsMatch would throw ArgumentNullException on it, so
    ' every rejection comes out as an ApplicationException. The pattern takes one or more
    ' comma-separated terms. Each term is a run of letters, digits, underscores, dots or square
    ' brackets, optionally followed by ASC or DESC in any letter case. For example "[fldAccessID]
    ' desc, fldOperatorCode" passes. "fldAccessID;" fails on the semicolon, and "" or "   " fails
    ' because each term needs at least one character. Only the shape is checked; a well-formed but
    ' unknown column name passes here and is rejected by SQL Server when Fill runs.
    If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, _
        "^\s*[\w\[\]\.]+(\s+(ASC|DESC))?(\s*,\s*[\w\[\]\.]+(\s+(ASC|DESC))?)*\s*$", _
        RegexOptions.IgnoreCase) Then _
        Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

    ' The text is returned exactly as given, surrounding whitespace included, and callers
    ' concatenate it straight into the SQL, so anything this check lets through reaches the
    ' server.
    Return strOrderBy

  End Function

End Class
