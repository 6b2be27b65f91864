' Reads rows of the ProductLevels table into DataSets, with each method issuing one SELECT of the
' same five columns. The methods that take a connection and transaction run the query on the
' caller's connection inside the caller's transaction and return a new clsDsProductLevels. The
' Fill family opens its own connection from Connection.PcsConnectionString and loads rows into a
' DataSet the caller supplies. Filters come from SqlParameter objects whose names, minus the
' leading @, must be column names, and they are joined with AND; the Like variants switch string
' values to LIKE, and the Sort variants append an ORDER BY built from strOrderBy through
' OrderByTerm. Every failure except a thread abort is rethrown as an ApplicationException whose
' message starts with a class and method tag and which carries the original exception inside it.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbProductLevels

  '**********************************************************************************************
  '* Table: ProductLevels
  '**********************************************************************************************

#Region "Get Dataset"

  ''' <summary>
  ''' Returns every row in the order given by strOrderBy. That text is appended verbatim after ORDER
  ''' BY, so it must be a complete sort list such as "[fldProductCode], [fldProductLevelsDate]
  ''' DESC". An empty string leaves the rows unsorted.
  ''' </summary>
  Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsProductLevels
    ' There is no WHERE clause, so the whole table comes back. The sort text reaches the SQL as
    ' text, not as a parameter, so it must be valid sort syntax or the statement fails when
    ' executed and surfaces through the wrapped exception below.
    Try

      ' Load the Records into a DataSet
      Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], " & _
                             "[fldProductValue] " & _
                             "FROM [ProductLevels] " & _
                             "ORDER BY " & OrderByTerm(strOrderBy)
      ' The command runs on the caller's connection and transaction, so the caller opens the
      ' connection and owns commit or rollback. If the connection has an active local transaction,
      ' SqlClient requires that transaction on the command; Nothing is accepted only when none is
      ' pending.
      Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        ' Thirty seconds; a longer-running query raises a SqlException, which the Catch below
        ' wraps.
        cmdCommand.CommandTimeout = 30
        Using da As New SqlDataAdapter(cmdCommand)
          Dim ds As New clsDsProductLevels
          ' Rows go into the table named ProductLevels, the same table name every method here
          ' uses, so callers always read results from one table.
          da.Fill(ds, "ProductLevels")
          ' Returning inside the Using blocks still disposes the adapter and command; the dataset
          ' is disconnected and stays usable afterward.
          Return ds
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not reported as a data error by the general
      ' handler below.
      Throw
    Catch ex As Exception
      ' The original exception becomes InnerException, so callers needing the SqlException number
      ' must look there.
      Throw New ApplicationException( _
                 "clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
    End Try

  End Function

#End Region 'Get Dataset

#Region "Get Dataset Params"

  Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLevels
    Try

      ' Load the Records into a DataSet
      Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], " & _
                             "[fldProductValue] " & _
                             "FROM [ProductLevels]"
      ' One filter is built per parameter, in the order the parameters were passed.
      Dim lstrFilters As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        ' This check comes first because the column name is derived from the parameter name. An
        ' unprefixed name throws before any SQL is sent, and the Catch below wraps it, so the
        ' caller sees the retrieval-error prefix followed by the missing-@ message.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Trim strips @ from both ends, so "@fldProductLevelsQty" becomes [fldProductLevelsQty] =
        ' @fldProductLevelsQty. The name is bracketed as it stands, so it must exactly match a
        ' column of ProductLevels or the server rejects the statement.
        lstrFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      ' Parameters @fldProductCode and @fldProductLevelsDate give WHERE [fldProductCode] =
      ' @fldProductCode AND [fldProductLevelsDate] = @fldProductLevelsDate; an empty array skips
      ' the clause entirely.
      If lstrFilters.Count > 0 Then
        strSQL += " WHERE " & Join(lstrFilters.ToArray, " AND ")
      End If
      Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 30
        ' AddRange attaches the caller's own parameter objects to this command. SqlClient refuses
        ' a parameter already held by another parameter collection, so build fresh SqlParameter
        ' instances for each call instead of reusing them.
        cmdCommand.Parameters.AddRange(aspParams)
        Using da As New SqlDataAdapter(cmdCommand)
          Dim ds As New clsDsProductLevels
          da.Fill(ds, "ProductLevels")
          Return ds
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
                 "clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Same filtering as the parameter GetDataSet, with an ORDER BY added after the WHERE clause; SQL
  ''' requires that order, so the sort must stay the last piece appended.
  ''' </summary>
  Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLevels
    Try

      ' Load the Records into a DataSet
      Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], " & _
                             "[fldProductValue] " & _
                             "FROM [ProductLevels]"
      Dim lstrFilters As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstrFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If lstrFilters.Count > 0 Then
        strSQL += " WHERE " & Join(lstrFilters.ToArray, " AND ")
      End If
      ' This is appended unconditionally, so with no parameters the statement ends FROM
      ' [ProductLevels] ORDER BY followed by the sort.
      strSQL += " ORDER BY " & OrderByTerm(strOrderBy)
      Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddRange(aspParams)
        Using da As New SqlDataAdapter(cmdCommand)
          Dim ds As New clsDsProductLevels
          da.Fill(ds, "ProductLevels")
          Return ds
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
                 "clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
    End Try

  End Function

#End Region 'Get Dataset Params

#Region "Get Dataset Like"

  ''' <summary>
  ''' Works like the parameter GetDataSet, except that string values are matched with LIKE, so
  ''' callers can pass patterns such as "AB%" for fldProductCode; non-string values, such as a Date
  ''' for fldProductLevelsDate, still use equality.
  ''' </summary>
  Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLevels
    Try

      ' Load the Records into a DataSet
      Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], " & _
                             "[fldProductValue] " & _
                             "FROM [ProductLevels]"
      Dim lstrFilters As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The operator is chosen from the runtime type of Value, not from the parameter's
        ' SqlDbType. A parameter holding DBNull therefore gets equality, which under ANSI null
        ' rules matches no rows.
        If TypeOf spParam.Value Is String Then
          ' Without % or _ in the value, LIKE compares the whole string, so a plain code behaves
          ' close to equality; a literal % or _ in a code must be escaped by the caller.
          lstrFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstrFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstrFilters.Count > 0 Then
        strSQL += " WHERE " & Join(lstrFilters.ToArray, " AND ")
      End If
      Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddRange(aspParams)
        Using da As New SqlDataAdapter(cmdCommand)
          Dim ds As New clsDsProductLevels
          da.Fill(ds, "ProductLevels")
          Return ds
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
                 "clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
    End Try

  End Function

  Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLevels
    Try

      ' Load the Records into a DataSet
      Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], " & _
                             "[fldProductValue] " & _
                             "FROM [ProductLevels]"
      Dim lstrFilters As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          lstrFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstrFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstrFilters.Count > 0 Then
        strSQL += " WHERE " & Join(lstrFilters.ToArray, " AND ")
      End If
      ' ORDER BY follows the WHERE clause whether or not any filter was added.
      strSQL += " ORDER BY " & OrderByTerm(strOrderBy)
      Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddRange(aspParams)
        Using da As New SqlDataAdapter(cmdCommand)
          Dim ds As New clsDsProductLevels
          da.Fill(ds, "ProductLevels")
          Return ds
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
                 "clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
    End Try

  End Function

#End Region 'Get Dataset Like

#Region "Get Record"
  ' BEGIN TABLE SPECIFIC CODE SECTION ----------------------------

  Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                              ByVal dtfldProductLevelsDate As Date, ByVal strfldProductCode As String) As clsDsProductLevels
    ' Both the date and the product code must match. fldProductLevelsDate is compared for exact
    ' equality, so a Date carrying a time of day finds only rows stored with that same time.
    Try

      ' Load the Record into a DataSet
      Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], " & _
                             "[fldProductValue] " & _
                             "FROM [ProductLevels] " & _
                             "WHERE [fldProductLevelsDate] = @fldProductLevelsDate AND [fldProductCode] = @fldProductCode"
      Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 30

        ' AddWithValue infers the SQL type from the .NET value, so the Date goes as DateTime and
        ' the String as NVarChar. A Nothing product code leaves its parameter without a value, and
        ' SqlClient then fails the query for a missing parameter, which the Catch below wraps.
        cmdCommand.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
        cmdCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

        Using da As New SqlDataAdapter(cmdCommand)
          Dim ds As New clsDsProductLevels
          da.Fill(ds, "ProductLevels")
          ' The dataset is returned even when no row matches, so callers should test the row count
          ' rather than check for Nothing.
          Return ds
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
    End Try
  End Function

  ' END TABLE SPECIFIC CODE SECTION ------------------------------
#End Region 'Get Record

#Region "Get Record Params"

  ''' <summary>
  ''' Runs the same key lookup as the GetDataSet overload that takes a date and product code; only
  ''' the tag in the error message differs.
  ''' </summary>
  Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal dtfldProductLevelsDate As Date, ByVal strfldProductCode As String) As clsDsProductLevels
    Try

      ' Load the Record into a DataSet
      Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], " & _
                             "[fldProductValue] " & _
                             "FROM [ProductLevels] " & _
                             "WHERE [fldProductLevelsDate] = @fldProductLevelsDate AND [fldProductCode] = @fldProductCode"

      Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
        cmdCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
        Using da As New SqlDataAdapter(cmdCommand)
          Dim ds As New clsDsProductLevels
          da.Fill(ds, "ProductLevels")
          Return ds
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbProductLevels.GetRecord: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Builds the equality filter exactly as the parameter GetDataSet does. Nothing limits the result
  ''' to one row, so passing only part of the key, or no parameters, returns every matching row.
  ''' </summary>
  Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLevels
    Try

      ' Load the Record into a DataSet
      Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], " & _
                             "[fldProductValue] " & _
                             "FROM [ProductLevels]"
      Dim lstrFilters As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstrFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If lstrFilters.Count > 0 Then
        strSQL += " WHERE " & Join(lstrFilters.ToArray, " AND ")
      End If
      Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddRange(aspParams)
        Using da As New SqlDataAdapter(cmdCommand)
          Dim ds As New clsDsProductLevels
          da.Fill(ds, "ProductLevels")
          Return ds
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbProductLevels.GetRecord: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Uses the same Like filter as GetDataSetLike under the GetRecord error tag, so a pattern value
  ''' can return many rows.
  ''' </summary>
  Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLevels
    Try

      ' Load the Record into a DataSet
      Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], " & _
                             "[fldProductValue] " & _
                             "FROM [ProductLevels]"
      Dim lstrFilters As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          lstrFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstrFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstrFilters.Count > 0 Then
        strSQL += " WHERE " & Join(lstrFilters.ToArray, " AND ")
      End If
      Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 30
        cmdCommand.Parameters.AddRange(aspParams)
        Using da As New SqlDataAdapter(cmdCommand)
          Dim ds As New clsDsProductLevels
          da.Fill(ds, "ProductLevels")
          Return ds
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbProductLevels.GetRecord: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
    End Try
  End Function

#End Region 'Get Record Params

#Region "Fill"

  ''' <summary>
  ''' Loads the whole table into a DataSet the caller owns, over a connection opened here. The read
  ''' therefore runs outside any transaction the caller holds on another connection.
  ''' </summary>
  Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet)
    Try

      ' Load the Records into a DataSet
      Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], " & _
                             "[fldProductValue] " & _
                             "FROM [ProductLevels]"
      ' Connection.PcsConnectionString selects the database; if opening fails, that error is
      ' wrapped like any other.
      Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmdCommand As New SqlCommand(strSQL, cnConnection)
          cmdCommand.CommandTimeout = 30
          Using da As New SqlDataAdapter(cmdCommand)
            ' Fill creates the ProductLevels table in dsDataSet if it is absent and keeps rows
            ' already present. Rows merge by primary key only if the table defines one; otherwise,
            ' repeated calls append duplicate rows.
            da.Fill(dsDataSet, "ProductLevels")
          End Using
        End Using
        ' On an exception, the Using block still disposes the connection, so it is released on
        ' both paths.
        cnConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Loads the whole table in the order given by strOrderBy. Rows already in the caller's table
  ''' keep their positions, so the ordering applies only to the newly loaded rows.
  ''' </summary>
  Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
    Try

      ' Load the Records into a DataSet
      Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], " & _
                             "[fldProductValue] " & _
                             "FROM [ProductLevels] " & _
                             "ORDER BY " & OrderByTerm(strOrderBy)
      Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmdCommand As New SqlCommand(strSQL, cnConnection)
          cmdCommand.CommandTimeout = 30
          Using da As New SqlDataAdapter(cmdCommand)
            da.Fill(dsDataSet, "ProductLevels")
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
    End Try
  End Sub

#End Region 'Fill

#Region "Fill Params"

  ''' <summary>
  ''' Filters on equality for each parameter, as the parameter GetDataSet does, but over its own
  ''' connection and into the supplied DataSet; the caller sees the loaded rows through its own
  ''' reference, with no return value.
  ''' </summary>
  Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
    Try

      ' Load the Records into a DataSet
      Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], " & _
                             "[fldProductValue] " & _
                             "FROM [ProductLevels]"
      Dim lstrFilters As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstrFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If lstrFilters.Count > 0 Then
        strSQL += " WHERE " & Join(lstrFilters.ToArray, " AND ")
      End If
      Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmdCommand As New SqlCommand(strSQL, cnConnection)
          cmdCommand.CommandTimeout = 30
          cmdCommand.Parameters.AddRange(aspParams)
          Using da As New SqlDataAdapter(cmdCommand)
            da.Fill(dsDataSet, "ProductLevels")
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
    End Try
  End Sub

  Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
    Try

      ' Load the Records into a DataSet
      Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], " & _
                             "[fldProductValue] " & _
                             "FROM [ProductLevels]"
      Dim lstrFilters As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstrFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If lstrFilters.Count > 0 Then
        strSQL += " WHERE " & Join(lstrFilters.ToArray, " AND ")
      End If
      ' Added after the filters so that ORDER BY stays the final clause, even when no WHERE was
      ' built.
      strSQL += " ORDER BY " & OrderByTerm(strOrderBy)
      Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmdCommand As New SqlCommand(strSQL, cnConnection)
          cmdCommand.CommandTimeout = 30
          cmdCommand.Parameters.AddRange(aspParams)
          Using da As New SqlDataAdapter(cmdCommand)
            da.Fill(dsDataSet, "ProductLevels")
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
    End Try
  End Sub

#End Region 'Fill Params

#Region "Fill Like"

  Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
    Try

      ' Load the Records into a DataSet
      Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], " & _
                             "[fldProductValue] " & _
                             "FROM [ProductLevels]"
      Dim lstrFilters As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          lstrFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstrFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstrFilters.Count > 0 Then
        strSQL += " WHERE " & Join(lstrFilters.ToArray, " AND ")
      End If
      Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmdCommand As New SqlCommand(strSQL, cnConnection)
          cmdCommand.CommandTimeout = 30
          cmdCommand.Parameters.AddRange(aspParams)
          Using da As New SqlDataAdapter(cmdCommand)
            da.Fill(dsDataSet, "ProductLevels")
          End Using
        End Using
        cnConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
                "clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Combines pattern filters, equality filters and a sort in one query, run on a fresh connection
  ''' of its own.
  ''' </summary>
  Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
    Try

      ' Load the Records into a DataSet
      Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], " & _
                             "[fldProductValue] " & _
                             "FROM [ProductLevels]"
      Dim lstrFilters As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' As in the other Like methods, the runtime type of Value picks LIKE or equality, so the
        ' same parameter name can filter either way depending on what it holds.
        If TypeOf spParam.Value Is String Then
          lstrFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstrFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If lstrFilters.Count > 0 Then
        strSQL += " WHERE " & Join(lstrFilters.ToArray, " AND ")
      End If
      ' Built last so the ORDER BY follows the WHERE clause.
      strSQL += " ORDER BY " & OrderByTerm(strOrderBy)
      Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmdCommand As New SqlCommand(strSQL, cnConnection)
          cmdCommand.CommandTimeout = 30
          cmdCommand.Parameters.AddRange(aspParams)
          Using da As New SqlDataAdapter(cmdCommand)
            da.Fill(dsDataSet, "ProductLevels")
          End Using
        End Using
        ' Closing here is paired with the Using block, which still closes the connection if Fill
        ' throws.
        cnConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The Fill variants share this one tag, so the message alone does not name the variant that
      ' failed; the inner exception and stack trace do.
      Throw New ApplicationException( _
                "clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
    End Try
  End Sub

#End Region 'Fill Like

End Class 'clsDbProductLevels
