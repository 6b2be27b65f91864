' Reads rows of the DryGoodsTransaction table into either the typed table clsDtDryGoodsTransaction
' or the typed dataset clsDsDryGoodsTransaction, selecting the same eight columns in every query.
' Each function builds its SQL text, opens its own SqlConnection, runs the command through a
' SqlDataAdapter and returns the filled object, so no connection or command is shared between
' calls. Filters take one of three forms: none, a single transaction ID bound as a parameter, or
' caller-supplied SqlParameters whose names double as column names in the WHERE clause. The Sort
' variants add ORDER BY text only after it passes the SortListOrBlankPattern check, and then pass
' it through OrderByTerm. Failures other than thread aborts reach the caller as
' ApplicationException, with the original exception kept as InnerException.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbDryGoodsTransaction

#Region "Get"
  ' ----------------------------------------------------------------------------------------------------
  ' GetDataTableLike
  ' ----------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataTableLike( _
      ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbDryGoodsTransaction.clsDtDryGoodsTransaction
    ' Returns a typed table filtered by any number of caller-supplied parameters, ANDed together.
    ' String values are compared with LIKE and all other values with =. With no parameters at all,
    ' no WHERE clause is added and every row of the table is returned.
    Try
      Dim strSqlStatement As String
      Dim liParamCount As System.Collections.Generic.List(Of String)

      ' Collects one condition string per parameter, in the order the parameters were passed. The
      ' conditions are joined only once the loop has finished.
      liParamCount = New System.Collections.Generic.List(Of String)()

      ' Fill matches these result columns to the typed table's columns by name, so renaming a
      ' column here changes which typed column receives the data.
      strSqlStatement = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

      ' ----- Construct WHERE clause.
      For Each pParam As SqlParameter In aspParams
        ' The parameter name serves two purposes: it is the SQL placeholder, and with the '@'
        ' stripped it is the column name. A parameter that doesn't start with '@' could fill
        ' neither role, so it is refused before any SQL is sent.
        If Not pParam.ParameterName.StartsWith("@") Then
          ' This exception is raised inside the Try, so the general handler below catches it and
          ' wraps it again. Callers therefore find this message in the InnerException.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
        End If
        ' For example, @fldDryGoodCode with value "AB%" becomes "[fldDryGoodCode] LIKE
        ' @fldDryGoodCode", while @fldOperatorCode with Integer 5 becomes "[fldOperatorCode] =
        ' @fldOperatorCode". TypeOf Nothing Is String is False, so a parameter with no value takes
        ' the = branch.
        If TypeOf pParam.Value Is String Then
          ' Trim removes '@' from both ends of the name, so "@fldDryGoodCode" yields the column
          ' fldDryGoodCode. Wildcards must be inside the value itself; a string with no % or _
          ' matches only the literal text.
          liParamCount.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
        Else
          ' A DBNull value also lands here. Under SQL Server's default ANSI_NULLS setting, "=
          ' NULL" matches no rows.
          liParamCount.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
        End If
      Next pParam

      ' ----- Add on WHERE clause if required.
      If liParamCount.Count > 0 Then
        ' Two conditions produce, for example, " WHERE [fldDryGoodCode] LIKE @fldDryGoodCode AND
        ' [fldOperatorCode] = @fldOperatorCode". A single condition gets no AND.
        strSqlStatement = strSqlStatement & " WHERE " & Join(liParamCount.ToArray, " AND ")
      End If

      ' A new connection is opened for every call. The Using block disposes it even when Fill
      ' throws.
      Using oDbConnection = New SqlConnection(Connection.PcsConnectionString)
        oDbConnection.Open()

        Using oDbCommand = New SqlCommand(strSqlStatement, oDbConnection)
          ' CommandTimeout is in seconds; a query running longer than 30 seconds fails and is
          ' reported through the handler below.
          oDbCommand.CommandTimeout = 30
          ' The same SqlParameter objects whose names were written into the SQL are attached here,
          ' so the placeholders and the bound values always agree. ADO.NET refuses a parameter
          ' object that already belongs to another command's collection, so callers should pass
          ' fresh objects.
          oDbCommand.Parameters.AddRange(aspParams)

          Using oAdapter = New SqlDataAdapter(oDbCommand)
            ' ----- Create the typed dataset.
            GetDataTableLike = New clsDbDryGoodsTransaction.clsDtDryGoodsTransaction
            ' The connection is already open, so Fill leaves it open. Fill adds one row to the
            ' typed table for each row returned.
            oAdapter.Fill(GetDataTableLike)
          End Using

        End Using ' command

        ' Reached only on success; on the error path, disposal by the Using block closes the
        ' connection instead.
        oDbConnection.Close()

      End Using ' connection

    Catch exThread As System.Threading.ThreadAbortException

      ' ----- Do nothing. Tread was aborted, allow to occuer.
      Throw
    Catch ex As Exception

      ' ThreadAbortException is caught and rethrown above so that it is not wrapped here. Every
      ' other failure, including the '@' check above, becomes an ApplicationException that keeps
      ' the original as InnerException.
      Throw New ApplicationException( _
          "clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Function

  ' ----------------------------------------------------------------------------------------------------
  ' GetDataTableLikeSort
  ' ----------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataTableLikeSort( _
      ByVal strOrderBy As String, _
      ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbDryGoodsTransaction.clsDtDryGoodsTransaction
    ' Works like GetDataTableLike and then appends an ORDER BY. The WHERE clause has to be built
    ' first, because SQL requires ORDER BY to come after WHERE.
    Try
      Dim strSqlStatement As String
      Dim liParamCount As System.Collections.Generic.List(Of String)

      liParamCount = New System.Collections.Generic.List(Of String)()

      strSqlStatement = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

      ' ----- Construct WHERE clause.
      For Each pParam As SqlParameter In aspParams
        If Not pParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
        End If
        If TypeOf pParam.Value Is String Then
          liParamCount.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
        Else
          liParamCount.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
        End If
      Next pParam

      ' ----- Add on WHERE clause if required.
      If liParamCount.Count > 0 Then
        ' The WHERE text is complete at this point, so the ORDER BY below is appended after it,
        ' never inside it.
        strSqlStatement = strSqlStatement & " WHERE " & Join(liParamCount.ToArray, " AND ")
      End If
      ' Only column names, each with an optional ASC or DESC, may pass. For example,
      ' "[fldDryGoodCode] DESC, fldDryGoodTransactionDateTime" is accepted, while quotes,
      ' semicolons, parentheses and '-' are refused. This matters because strOrderBy is
      ' concatenated into the SQL rather than sent as a parameter.
      If Not Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then
        ' Rejected text never reaches the SQL string. This exception is rewrapped by the general
        ' handler, so the caller sees it as InnerException.
        Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      End If
      ' Appending only after the check keeps unvalidated text out of the statement. Moving this
      ' line above the check would break that guarantee.
      strSqlStatement = strSqlStatement & " ORDER BY " & OrderByTerm(strOrderBy)

      Using oDbConnection = New SqlConnection(Connection.PcsConnectionString)
        oDbConnection.Open()

        Using oDbCommand = New SqlCommand(strSqlStatement, oDbConnection)
          oDbCommand.CommandTimeout = 30
          ' Parameters are bound after the full statement, ORDER BY included, has been fixed. Only
          ' the WHERE clause refers to them.
          oDbCommand.Parameters.AddRange(aspParams)

          Using oAdapter = New SqlDataAdapter(oDbCommand)
            ' ----- Create the typed dataset.
            GetDataTableLikeSort = New clsDbDryGoodsTransaction.clsDtDryGoodsTransaction
            ' Rows arrive in the order given by the validated ORDER BY text.
            oAdapter.Fill(GetDataTableLikeSort)
          End Using

        End Using ' command

        oDbConnection.Close()

      End Using ' connection

    Catch exThread As System.Threading.ThreadAbortException

      ' ----- Do nothing. Tread was aborted, allow to occuer.
      Throw
    Catch ex As Exception

      ' Same wrapping as in the other readers; the original error stays available as
      ' InnerException.
      Throw New ApplicationException( _
          "clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Function

  ' ----------------------------------------------------------------------------------------------------
  ' GetDataTable
  ' ----------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataTable( _
      ByVal lngfldDryGoodTransactionID As Long) As clsDbDryGoodsTransaction.clsDtDryGoodsTransaction
    ' Fetches the rows whose fldDryGoodTransactionID equals the given ID into a typed table. When
    ' nothing matches, the result is an empty table, not Nothing.
    Try
      Dim strSqlStatement As String ' ----- SQL statement.

      ' The whole statement is fixed text, and the ID is supplied only through
      ' @fldDryGoodTransactionID.
      strSqlStatement = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

      Using oDbConnection = New SqlConnection(Connection.PcsConnectionString)
        oDbConnection.Open()

        Using oDbCommand = New SqlCommand(strSqlStatement, oDbConnection)
          oDbCommand.CommandTimeout = 30
          ' AddWithValue infers the SQL type from the .NET type, so a Long is sent as bigint.
          oDbCommand.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)

          Using oAdapter = New SqlDataAdapter(oDbCommand)
            ' ----- Create the typed dataset.
            GetDataTable = New clsDbDryGoodsTransaction.clsDtDryGoodsTransaction
            ' The typed table is created just before Fill. If Fill throws, the exception
            ' propagates and no partly filled table is returned.
            oAdapter.Fill(GetDataTable)
          End Using

        End Using ' command

        oDbConnection.Close()

      End Using ' connection

    Catch exThread As System.Threading.ThreadAbortException

      ' ----- Do nothing. Tread was aborted, allow to occuer.
      Throw
    Catch ex As Exception
      ' The wrapped message names the table, and the original exception stays as InnerException.
      Throw New ApplicationException( _
          "clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Function

  ' ----------------------------------------------------------------------------------------------------
  ' GetDataTableSort
  ' ----------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataTableSort( _
      ByVal strOrderBy As String, _
      ByVal lngfldDryGoodTransactionID As Long) As clsDbDryGoodsTransaction.clsDtDryGoodsTransaction
    ' Same ID lookup as GetDataTable, with the validated ORDER BY appended. The sort only has an
    ' effect when more than one row carries the ID.
    Try
      Dim strSqlStatement As String ' ----- SQL statement.

      ' The check runs before any connection is opened, so bad sort text fails without any
      ' database round trip. strOrderBy & "" turns Nothing into an empty string, so a missing
      ' argument is tested rather than raising a null error from Regex.
      If Not Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then
        Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      End If
      ' The ID stays a bound parameter; only the checked sort text is concatenated.
      strSqlStatement = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID ORDER BY " & OrderByTerm(strOrderBy)

      Using oDbConnection = New SqlConnection(Connection.PcsConnectionString)
        oDbConnection.Open()

        Using oDbCommand = New SqlCommand(strSqlStatement, oDbConnection)
          oDbCommand.CommandTimeout = 30
          oDbCommand.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)

          Using oAdapter = New SqlDataAdapter(oDbCommand)
            ' ----- Create the typed dataset.
            GetDataTableSort = New clsDbDryGoodsTransaction.clsDtDryGoodsTransaction
            oAdapter.Fill(GetDataTableSort)
          End Using

        End Using ' command

        oDbConnection.Close()

      End Using ' connection

    Catch exThread As System.Threading.ThreadAbortException

      ' ----- Do nothing. Tread was aborted, allow to occuer.
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Function

  ' ----------------------------------------------------------------------------------------------------
  ' GetDataSet
  ' ----------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataSet() As clsDsDryGoodsTransaction
    ' Loads every row of the table into the typed dataset with no filter and no sort. The amount
    ' of data read grows with the table.
    Try
      Dim strSqlStatement As String ' ----- SQL statement.

      strSqlStatement = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

      Using oDbConnection = New SqlConnection(Connection.PcsConnectionString)
        oDbConnection.Open()

        Using oDbCommand = New SqlCommand(strSqlStatement, oDbConnection)
          oDbCommand.CommandTimeout = 30

          Using oAdapter = New SqlDataAdapter(oDbCommand)
            ' ----- Create the typed dataset.
            GetDataSet = New clsDsDryGoodsTransaction
            ' Passing "DryGoodsTransaction" as the source table makes the adapter put the rows
            ' into the dataset table with that name, creating one if the dataset has none.
            oAdapter.Fill(GetDataSet, "DryGoodsTransaction")
          End Using

        End Using ' command

        oDbConnection.Close()

      End Using ' connection

    Catch exThread As System.Threading.ThreadAbortException

      ' ----- Do nothing. Tread was aborted, allow to occuer.
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Function

  ' ----------------------------------------------------------------------------------------------------
  ' GetDataSetSort
  ' ----------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataSetSort( _
      ByVal strOrderBy As String) As clsDsDryGoodsTransaction
    ' All rows into the typed dataset, ordered by the validated sort text. When called with a
    ' single string, VB picks this overload over the ParamArray one.
    Try
      Dim strSqlStatement As String ' ----- SQL statement.

      ' Validation happens before the statement is built, as in the other Sort readers. Nothing
      ' passes through OrderByTerm until the pattern has matched.
      If Not Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then
        Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      End If
      ' There is no WHERE clause here, so ORDER BY follows FROM directly.
      strSqlStatement = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction] ORDER BY " & OrderByTerm(strOrderBy)

      Using oDbConnection = New SqlConnection(Connection.PcsConnectionString)
        oDbConnection.Open()

        Using oDbCommand = New SqlCommand(strSqlStatement, oDbConnection)
          oDbCommand.CommandTimeout = 30

          Using oAdapter = New SqlDataAdapter(oDbCommand)
            ' ----- Create the typed dataset.
            GetDataSetSort = New clsDsDryGoodsTransaction
            oAdapter.Fill(GetDataSetSort, "DryGoodsTransaction")
          End Using

        End Using ' command

        oDbConnection.Close()

      End Using ' connection

    Catch exThread As System.Threading.ThreadAbortException

      ' ----- Do nothing. Tread was aborted, allow to occuer.
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Function

  ' ----------------------------------------------------------------------------------------------------
  ' GetDataSet
  ' ----------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataSet( _
      ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsDryGoodsTransaction
    ' Dataset reader filtered by caller parameters using equality only. Unlike the Like readers,
    ' string values are compared with = as well, so a value of "AB%" matches only the literal text
    ' "AB%". When called with no arguments, VB picks the parameterless GetDataSet overload
    ' instead.
    Try
      Dim strSqlStatement As String
      Dim liParamCount As System.Collections.Generic.List(Of String)

      liParamCount = New System.Collections.Generic.List(Of String)()

      ' ----- Contruct basic SQL statement.
      strSqlStatement = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

      ' ----- Construct WHERE clause.
      For Each pParam As SqlParameter In aspParams
        If Not pParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
        End If
        ' Every parameter becomes "[column] = @column"; for example, @fldDryGoodTransactionInOut
        ' produces "[fldDryGoodTransactionInOut] = @fldDryGoodTransactionInOut".
        liParamCount.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
      Next pParam

      ' ----- Add on WHERE clause if required.
      If liParamCount.Count > 0 Then
        ' Conditions are ANDed, so every supplied parameter must match for a row to be returned.
        strSqlStatement = strSqlStatement & " WHERE " & Join(liParamCount.ToArray, " AND ")
      End If

      Using oDbConnection = New SqlConnection(Connection.PcsConnectionString)
        oDbConnection.Open()

        Using oDbCommand = New SqlCommand(strSqlStatement, oDbConnection)
          oDbCommand.CommandTimeout = 30
          ' The names in the SQL were taken from these same objects, so each placeholder has a
          ' bound value.
          oDbCommand.Parameters.AddRange(aspParams)

          Using oAdapter = New SqlDataAdapter(oDbCommand)
            ' ----- Create the typed dataset.
            GetDataSet = New clsDsDryGoodsTransaction
            oAdapter.Fill(GetDataSet, "DryGoodsTransaction")
          End Using

        End Using ' command

        oDbConnection.Close()

      End Using ' connection

    Catch exThread As System.Threading.ThreadAbortException

      ' ----- Do nothing. Tread was aborted, allow to occuer.
      Throw
    Catch ex As Exception

      Throw New ApplicationException( _
          "clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Function

  ' ----------------------------------------------------------------------------------------------------
  ' GetDataSetSort
  ' ----------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataSetSort( _
      ByVal strOrderBy As String, _
      ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsDryGoodsTransaction
    ' Equality-filtered dataset reader with an ORDER BY. It takes the same steps as GetDataSet
    ' with parameters, followed by sort validation.
    Try
      Dim strSqlStatement As String
      Dim liParamCount As System.Collections.Generic.List(Of String)

      liParamCount = New System.Collections.Generic.List(Of String)()

      ' ----- Contruct basic SQL statement.
      strSqlStatement = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

      ' ----- Construct WHERE clause.
      For Each pParam As SqlParameter In aspParams
        If Not pParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
        End If
        ' Strings use = here too; callers who need wildcard matching use GetDataSetLikeSort.
        liParamCount.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
      Next pParam

      ' ----- Add on WHERE clause if required.
      If liParamCount.Count > 0 Then
        strSqlStatement = strSqlStatement & " WHERE " & Join(liParamCount.ToArray, " AND ")
      End If
      ' This check runs after the WHERE clause is built but before any connection opens. An
      ' invalid sort therefore still costs no database access.
      If Not Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then
        Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      End If
      strSqlStatement = strSqlStatement & " ORDER BY " & OrderByTerm(strOrderBy)

      Using oDbConnection = New SqlConnection(Connection.PcsConnectionString)
        oDbConnection.Open()

        Using oDbCommand = New SqlCommand(strSqlStatement, oDbConnection)
          oDbCommand.CommandTimeout = 30
          oDbCommand.Parameters.AddRange(aspParams)

          Using oAdapter = New SqlDataAdapter(oDbCommand)
            ' ----- Create the typed dataset.
            GetDataSetSort = New clsDsDryGoodsTransaction
            oAdapter.Fill(GetDataSetSort, "DryGoodsTransaction")
          End Using

        End Using ' command

        oDbConnection.Close()

      End Using ' connection

    Catch exThread As System.Threading.ThreadAbortException

      ' ----- Do nothing. Tread was aborted, allow to occuer.
      Throw
    Catch ex As Exception

      Throw New ApplicationException( _
          "clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Function

  ' ----------------------------------------------------------------------------------------------------
  ' GetDataSetLike
  ' ----------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataSetLike( _
      ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsDryGoodsTransaction
    ' Dataset counterpart of GetDataTableLike: string parameters use LIKE, all others use =. Rows
    ' go into the "DryGoodsTransaction" table of a new typed dataset.
    Try
      Dim strSqlStatement As String
      Dim liParamCount As System.Collections.Generic.List(Of String)

      liParamCount = New System.Collections.Generic.List(Of String)()

      strSqlStatement = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

      ' ----- Construct WHERE clause.
      For Each pParam As SqlParameter In aspParams
        If Not pParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
        End If
        ' Choosing the operator by the runtime type of Value means that the same parameter name
        ' gives LIKE for a String and = for, say, a Date or Integer.
        If TypeOf pParam.Value Is String Then
          liParamCount.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
        Else
          liParamCount.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
        End If
      Next pParam

      ' ----- Add on WHERE clause if required.
      If liParamCount.Count > 0 Then
        strSqlStatement = strSqlStatement & " WHERE " & Join(liParamCount.ToArray, " AND ")
      End If

      Using oDbConnection = New SqlConnection(Connection.PcsConnectionString)
        oDbConnection.Open()

        Using oDbCommand = New SqlCommand(strSqlStatement, oDbConnection)
          oDbCommand.CommandTimeout = 30
          oDbCommand.Parameters.AddRange(aspParams)

          Using oAdapter = New SqlDataAdapter(oDbCommand)
            ' ----- Create the typed dataset.
            GetDataSetLike = New clsDsDryGoodsTransaction
            oAdapter.Fill(GetDataSetLike, "DryGoodsTransaction")
          End Using

        End Using ' command

        oDbConnection.Close()

      End Using ' connection

    Catch exThread As System.Threading.ThreadAbortException

      ' ----- Do nothing. Tread was aborted, allow to occuer.
      Throw
    Catch ex As Exception

      Throw New ApplicationException( _
          "clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Function

  ' ----------------------------------------------------------------------------------------------------
  ' GetDataSetLikeSort
  ' ----------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataSetLikeSort( _
      ByVal strOrderBy As String, _
      ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsDryGoodsTransaction
    ' Dataset counterpart of GetDataTableLikeSort: LIKE or = filters, then a validated ORDER BY,
    ' then Fill into the typed dataset.
    Try
      Dim strSqlStatement As String
      Dim liParamCount As System.Collections.Generic.List(Of String)

      liParamCount = New System.Collections.Generic.List(Of String)()

      strSqlStatement = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

      ' ----- Construct WHERE clause.
      For Each pParam As SqlParameter In aspParams
        If Not pParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
        End If
        If TypeOf pParam.Value Is String Then
          liParamCount.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
        Else
          liParamCount.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
        End If
      Next pParam

      ' ----- Add on WHERE clause if required.
      If liParamCount.Count > 0 Then
        strSqlStatement = strSqlStatement & " WHERE " & Join(liParamCount.ToArray, " AND ")
      End If
      ' strOrderBy is checked only after the parameter names have passed the '@' check, so a bad
      ' parameter is reported first when both inputs are wrong.
      If Not Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then
        Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      End If
      strSqlStatement = strSqlStatement & " ORDER BY " & OrderByTerm(strOrderBy)

      Using oDbConnection = New SqlConnection(Connection.PcsConnectionString)
        oDbConnection.Open()

        Using oDbCommand = New SqlCommand(strSqlStatement, oDbConnection)
          oDbCommand.CommandTimeout = 30
          oDbCommand.Parameters.AddRange(aspParams)

          Using oAdapter = New SqlDataAdapter(oDbCommand)
            ' ----- Create the typed dataset.
            GetDataSetLikeSort = New clsDsDryGoodsTransaction
            oAdapter.Fill(GetDataSetLikeSort, "DryGoodsTransaction")
          End Using

        End Using ' command

        oDbConnection.Close()

      End Using ' connection

    Catch exThread As System.Threading.ThreadAbortException

      ' ----- Do nothing. Tread was aborted, allow to occuer.
      Throw
    Catch ex As Exception

      Throw New ApplicationException( _
          "clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Function

  ' ----------------------------------------------------------------------------------------------------
  ' GetDataSet
  ' ----------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataSet( _
      ByVal lngfldDryGoodTransactionID As Long) As clsDsDryGoodsTransaction
    ' Loads the rows with the given transaction ID into the typed dataset. An empty dataset table
    ' results when no row matches.
    Try
      Dim strSqlStatement As String ' ----- SQL statement.

      strSqlStatement = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

      Using oDbConnection = New SqlConnection(Connection.PcsConnectionString)
        oDbConnection.Open()

        Using oDbCommand = New SqlCommand(strSqlStatement, oDbConnection)
          oDbCommand.CommandTimeout = 30
          ' Bound as bigint from the Long. The literal name must match the placeholder in the
          ' statement above.
          oDbCommand.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)

          Using oAdapter = New SqlDataAdapter(oDbCommand)
            ' ----- Create the typed dataset.
            GetDataSet = New clsDsDryGoodsTransaction
            oAdapter.Fill(GetDataSet, "DryGoodsTransaction")
          End Using

        End Using ' command

        oDbConnection.Close()

      End Using ' connection

    Catch exThread As System.Threading.ThreadAbortException

      ' ----- Do nothing. Tread was aborted, allow to occuer.
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Function

  ' ----------------------------------------------------------------------------------------------------
  ' GetDataSetSort
  ' ----------------------------------------------------------------------------------------------------
  Friend Shared Function GetDataSetSort( _
      ByVal strOrderBy As String, _
      ByVal lngfldDryGoodTransactionID As Long) As clsDsDryGoodsTransaction
    ' ID lookup into the typed dataset, with the validated sort text appended after the WHERE
    ' clause.
    Try
      Dim strSqlStatement As String ' ----- SQL statement.

      ' Same pattern check as the other Sort readers. A Nothing argument is tested as an empty
      ' string.
      If Not Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then
        Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
      End If
      strSqlStatement = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID ORDER BY " & OrderByTerm(strOrderBy)

      Using oDbConnection = New SqlConnection(Connection.PcsConnectionString)
        oDbConnection.Open()

        Using oDbCommand = New SqlCommand(strSqlStatement, oDbConnection)
          oDbCommand.CommandTimeout = 30
          oDbCommand.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)

          Using oAdapter = New SqlDataAdapter(oDbCommand)
            ' ----- Create the typed dataset.
            GetDataSetSort = New clsDsDryGoodsTransaction
            oAdapter.Fill(GetDataSetSort, "DryGoodsTransaction")
          End Using

        End Using ' command

        oDbConnection.Close()

      End Using ' connection

    Catch exThread As System.Threading.ThreadAbortException

      ' ----- Do nothing. Tread was aborted, allow to occuer.
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbDryGoodsTransaction.GetDataSet: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Function

  ' ----------------------------------------------------------------------------------------------------
  ' GetRecord
  ' ----------------------------------------------------------------------------------------------------
  Friend Shared Function GetRecord( _
      ByVal lngfldDryGoodTransactionID As Long) As clsDsDryGoodsTransaction
    ' Runs the same query and Fill as GetDataSet with a Long ID; only the function name in the
    ' error message differs.
    Try
      Dim strSqlStatement As String ' ----- SQL statement.

      strSqlStatement = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

      Using oDbConnection = New SqlConnection(Connection.PcsConnectionString)
        oDbConnection.Open()

        Using oDbCommand = New SqlCommand(strSqlStatement, oDbConnection)
          oDbCommand.CommandTimeout = 30
          oDbCommand.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)

          Using oAdapter = New SqlDataAdapter(oDbCommand)
            ' ----- Create the typed dataset.
            GetRecord = New clsDsDryGoodsTransaction
            ' The rows land in the dataset table named "DryGoodsTransaction". Callers read the
            ' record from there, and find that table empty when the ID does not exist.
            oAdapter.Fill(GetRecord, "DryGoodsTransaction")
          End Using

        End Using ' command

        oDbConnection.Close()

      End Using ' connection

    Catch exThread As System.Threading.ThreadAbortException

      ' ----- Do nothing. Tread was aborted, allow to occuer.
      Throw
    Catch ex As Exception
      ' The message is prefixed with GetRecord so that failures can be traced to this entry point.
      ' The original exception stays as InnerException.
      Throw New ApplicationException( _
          "clsDbDryGoodsTransaction.GetRecord: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)
    End Try
  End Function

#End Region

End Class
