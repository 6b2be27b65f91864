Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductLevels

  ''' <summary>Returns a strongly-typed DataSet of all records from table [ProductLevels]</summary>
  ''' <param name="strOrderBy">The column to sort by.</param>
  Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String) As clsDsProductLevels
    ' strOrderBy is appended as raw SQL text, so it must be a complete ORDER BY list such as
    ' "[fldProductCode], [fldProductLevelsDate] DESC".
    Try
      ' Create Command
      Dim strSQL As String = "SELECT " & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue] " & _
            "FROM [ProductLevels] ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)
          ' The timeout is in seconds. A query that runs longer raises a SqlException, which is
          ' wrapped below.
          scCommand.CommandTimeout = 30

          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            ' "ProductLevels" must match the table name inside clsDsProductLevels so the rows load
            ' into the typed table. Any other name makes Fill add a separate untyped table
            ' instead.
            GetDataSetSort = New clsDsProductLevels
            ' Fill Dataset
            sdaDataAdapter.Fill(GetDataSetSort, "ProductLevels")
          End Using
        End Using

        ' End Using closes the connection as well, so an exception thrown before this line still
        ' releases it.
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      ' The abort is rethrown unchanged so the general handler below does not turn it into an
      ' ApplicationException.
      Throw

    Catch ex As Exception
      ' Every other failure is wrapped here with the inner message appended and the original kept
      ' as InnerException. This includes the '@' check, timeouts and SQL errors.
      Throw New ApplicationException( _
        "clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>Returns a strongly-typed DataSet of records from table [ProductLevels]
  ''' with simple equality criteria</summary>
  ''' <param name="aspParams">SqlParameter list in the form of 
  ''' ("@ColumnName", SomeValue),
  ''' ("@ColumnName2", New Byte() {&H30, &H31, &H32})</param>
  ''' <remarks>The SqlParamter name must be the column name prepended with an '@' character.</remarks>
  Friend Shared Overloads Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLevels

    Try
      ' Create collection for storing parameters
      Dim sqlParameters As New List(Of String)

      ' Create Command
      Dim strSQL As String = "SELECT " & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue] " & _
            "FROM [ProductLevels]"

      ' Create WHERE clause using strongly-typed parameters
      For Each sp As SqlParameter In aspParams
        ' This check runs before any connection is opened, so a bad name fails without reaching
        ' the database. It is thrown inside the Try, so callers receive it wrapped in the
        ' ApplicationException below.
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' The column name is the parameter name with '@' trimmed from both ends. For example,
        ' "@fldProductCode" gives "[fldProductCode] = @fldProductCode". A parameter whose Value is
        ' Nothing is not sent to the server, so the query fails. DBNull.Value is compared with
        ' "=", so it matches no rows.
        sqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
      Next

      ' Add WHERE clause if needed
      If sqlParameters.Count > 0 Then
        ' With no parameters there is no WHERE clause and every row is returned. Two parameters
        ' give " WHERE [fldProductCode] = @fldProductCode AND [fldProductLevelsQty] =
        ' @fldProductLevelsQty".
        strSQL += " WHERE " & Join(sqlParameters.ToArray(), " AND ")
      End If

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          ' AddRange attaches the caller's own SqlParameter objects to this command. A
          ' SqlParameter can belong to only one command's collection at a time, so the same
          ' instances cannot be passed to a second call. Each call needs new parameters.
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetDataSet = New clsDsProductLevels
            ' Fill Dataset
            sdaDataAdapter.Fill(GetDataSet, "ProductLevels")

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

    End Try
  End Function

  ''' <summary>Returns a strongly-typed DataSet of records from table [ProductLevels]
  ''' with simple equality criteria</summary>
  ''' <param name="strOrderBy">The Order By clause of the SELECT statement.</param>
  ''' <param name="aspParams">SqlParameter list in the form of 
  ''' ("@ColumnName", SomeValue),
  ''' ("@ColumnName2", New Byte() {&H30, &H31, &H32})</param>
  ''' <remarks>The SqlParamter name must be the column name prepended with an '@' character.</remarks>
  Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLevels

    ' WHERE is built first and ORDER BY follows it. The result is all rows that match every
    ' parameter, sorted by strOrderBy.
    Try
      ' Create collection for storing parameters
      Dim sqlParameters As New List(Of String)

      ' Create Command
      Dim strSQL As String = "SELECT " & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue] " & _
            "FROM [ProductLevels]"

      ' Create WHERE clause using strongly-typed parameters
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        sqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
      Next

      ' Add WHERE clause if needed
      If sqlParameters.Count > 0 Then
        ' ORDER BY must be added after this clause. Adding it before WHERE produces invalid SQL.
        strSQL += " WHERE " & Join(sqlParameters.ToArray(), " AND ")
      End If

      ' Add Order By clause
      strSQL += " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetDataSetSort = New clsDsProductLevels
            ' Fill Dataset
            sdaDataAdapter.Fill(GetDataSetSort, "ProductLevels")

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

    End Try
  End Function

  ''' <summary>Returns a strongly-typed DataSet of records from table [ProductLevels]
  ''' with text filter criteria using SQL 'LIKE' criteria.</summary>
  ''' <param name="aspParams">SqlParameter list in the form of 
  ''' ("@ColumnName", SomeValue),
  ''' ("@ColumnName2", New Byte() {&H30, &H31, &H32})</param>
  ''' <remarks>The SqlParamter name must be the column name prepended with an '@' character.</remarks>
  Friend Shared Overloads Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLevels

    ' Matches rows on every parameter at once. String values use LIKE and all other values use
    ' "=".
    Try
      ' Create collection for storing parameters
      Dim sqlParameters As New List(Of String)

      ' Create Command
      Dim strSQL As String = "SELECT " & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue] " & _
            "FROM [ProductLevels]"

      ' Create WHERE clause using strongly-typed parameters
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        ' Only String values use LIKE, so any wildcard must be inside the value itself. "AB%"
        ' matches every code starting with AB, while "AB" matches only "AB". Dates, numbers and
        ' byte arrays still use equality.
        If TypeOf sp.Value Is String Then
          sqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
        Else
          sqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
        End If
      Next

      ' Add WHERE clause if needed
      If sqlParameters.Count > 0 Then
        strSQL += " WHERE " & Join(sqlParameters.ToArray(), " AND ")
      End If

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetDataSetLike = New clsDsProductLevels
            ' Fill Dataset
            sdaDataAdapter.Fill(GetDataSetLike, "ProductLevels")

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

    End Try
  End Function

  ''' <summary>Returns a strongly-typed DataSet of records from table [ProductLevels]
  ''' with text filter criteria using SQL 'LIKE' criteria.</summary>
  ''' <param name="strOrderBy">The Order By clause of the SELECT statement.</param>
  ''' <param name="aspParams">SqlParameter list in the form of 
  ''' ("@ColumnName", SomeValue),
  ''' ("@ColumnName2", New Byte() {&H30, &H31, &H32})</param>
  ''' <remarks>The SqlParamter name must be the column name prepended with an '@' character.</remarks>
  Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLevels

    ' Builds the same filter as GetDataSetLike, then appends strOrderBy as raw text.
    Try
      ' Create collection for storing parameters
      Dim sqlParameters As New List(Of String)

      ' Create Command
      Dim strSQL As String = "SELECT " & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue] " & _
            "FROM [ProductLevels]"

      ' Create WHERE clause using strongly-typed parameters
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        If TypeOf sp.Value Is String Then
          sqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
        Else
          sqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
        End If
      Next

      ' Add WHERE clause if needed
      If sqlParameters.Count > 0 Then
        strSQL += " WHERE " & Join(sqlParameters.ToArray(), " AND ")
      End If

      ' Add Order By clause
      strSQL += " ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetDataSetLikeSort = New clsDsProductLevels
            ' Fill Dataset
            sdaDataAdapter.Fill(GetDataSetLikeSort, "ProductLevels")

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

    End Try
  End Function

  ''' <summary>Returns a strongly-typed DataSet of records from table [ProductLevels]
  ''' defined by the primary key values.</summary>
  Friend Shared Overloads Function GetDataSet(ByVal dtfldProductLevelsDate As Date, _
                                 ByVal strfldProductCode As String) As clsDsProductLevels

    ' Both columns must equal the arguments. When no row matches, an empty DataSet is returned
    ' rather than Nothing.
    Try
      ' Create Command
      Dim strSQL As String = "SELECT " & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue] " & _
            "FROM [ProductLevels] WHERE [fldProductLevelsDate] = @fldProductLevelsDate AND [fldProductCode] = @fldProductCode"

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          ' AddWithValue takes the SQL type from the argument: DateTime for the Date and NVarChar
          ' for the String. A product code of Nothing is not sent, so the query fails instead of
          ' matching NULL.
          scCommand.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
          scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetDataSet = New clsDsProductLevels
            ' Fill Dataset
            sdaDataAdapter.Fill(GetDataSet, "ProductLevels")

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>Returns a strongly-typed DataSet of records from table [ProductLevels]
  ''' defined by the primary key values.</summary>
  ''' <param name="strOrderBy">The Order By clause of the SELECT statement.</param>
  ''' <param name="dtfldProductLevelsDate">The value to match against the <b>fldProductLevelsDate</b> column.</param>
  ''' <param name="strfldProductCode">The value to match against the <b>fldProductCode</b> column.</param>
  Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, _
                                 ByVal dtfldProductLevelsDate As Date, _
                                 ByVal strfldProductCode As String) As clsDsProductLevels

    ' This is the same two-column lookup as GetDataSet(Date, String), with strOrderBy added after
    ' the WHERE clause.
    Try
      ' Create Command
      Dim strSQL As String = "SELECT " & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue] " & _
            "FROM [ProductLevels] WHERE [fldProductLevelsDate] = @fldProductLevelsDate AND [fldProductCode] = @fldProductCode ORDER BY " & OrderByTerm(strOrderBy)

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
          scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetDataSetSort = New clsDsProductLevels
            ' Fill Dataset
            sdaDataAdapter.Fill(GetDataSetSort, "ProductLevels")

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>Populates a strongly-typed DataSet with exactly one record from table [ProductLevels]
  ''' defined the primary key values.</summary>
  ''' <remarks>If the record identified by the specified primary key values is not found, 
  ''' an empty DataSet is returned.</remarks> 
  Friend Shared Overloads Function GetRecord(ByVal dtfldProductLevelsDate As Date, _
                                    ByVal strfldProductCode As String) As clsDsProductLevels

    ' Runs the same query as GetDataSet(Date, String). A missing record gives an empty DataSet,
    ' never Nothing.
    Try
      ' Create Command
      Dim strSQL As String = "SELECT " & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue] " & _
            "FROM [ProductLevels] WHERE [fldProductLevelsDate] = @fldProductLevelsDate AND [fldProductCode] = @fldProductCode"

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
          scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetRecord = New clsDsProductLevels
            ' Fill Dataset
            sdaDataAdapter.Fill(GetRecord, "ProductLevels")

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbProductLevels.GetRecord: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>Populates a strongly-typed DataSet with the records from table [ProductLevels]
  ''' that match simple equality criteria</summary>
  ''' <param name="aspParams">SqlParameter list in the form of 
  ''' ("@ColumnName", SomeValue),
  ''' ("@ColumnName2", New Byte() {&H30, &H31, &H32})</param>
  ''' <remarks>The SqlParamter name must be the column name prepended with an '@' character.</remarks>
  Friend Shared Overloads Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLevels

    ' Builds the same equality filter as GetDataSet, so an empty parameter list loads the whole
    ' table. Every matching row is loaded, and nothing limits the result to one.
    Try
      ' Create collection for storing parameters
      Dim sqlParameters As New List(Of String)

      ' Create Command
      Dim strSQL As String = "SELECT " & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue] " & _
            "FROM [ProductLevels]"

      ' Create WHERE clause using strongly-typed parameters
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        sqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
      Next

      ' Add WHERE clause if needed
      If sqlParameters.Count > 0 Then
        strSQL += " WHERE " & Join(sqlParameters.ToArray(), " AND ")
      End If

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetRecord = New clsDsProductLevels
            ' Fill Dataset
            sdaDataAdapter.Fill(GetRecord, "ProductLevels")

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbProductLevels.GetRecord: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

    End Try
  End Function

  ''' <summary>Populates a strongly-typed DataSet with the records from table [ProductLevels]
  ''' that match text filter criteria using SQL 'LIKE' criteria</summary>
  ''' <param name="aspParams">SqlParameter list in the form of 
  ''' ("@ColumnName", SomeValue),
  ''' ("@ColumnName2", New Byte() {&H30, &H31, &H32})</param>
  ''' <remarks>The SqlParamter name must be the column name prepended with an '@' character.</remarks>
  Friend Shared Overloads Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductLevels

    ' Uses LIKE for String values and "=" for all others. Every matching row is loaded.
    Try
      ' Create collection for storing parameters
      Dim sqlParameters As New List(Of String)

      ' Create Command
      Dim strSQL As String = "SELECT " & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue] " & _
            "FROM [ProductLevels]"

      ' Create WHERE clause using strongly-typed parameters
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        If TypeOf sp.Value Is String Then
          sqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
        Else
          sqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
        End If
      Next

      ' Add WHERE clause if needed
      If sqlParameters.Count > 0 Then
        strSQL += " WHERE " & Join(sqlParameters.ToArray(), " AND ")
      End If

      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)
            GetRecordLike = New clsDsProductLevels
            ' Fill Dataset
            sdaDataAdapter.Fill(GetRecordLike, "ProductLevels")

          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbProductLevels.GetRecord: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

    End Try
  End Function

  ''' <summary>Returns a strongly-typed data row of records from table [ProductLevels]
  ''' with no filter criteria</summary>
  Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrProductLevels
    ' The result stays Nothing when the query returns no rows, so callers must test for Nothing.
    GetDataRow = Nothing
    Try
      ' Create Command
      Dim strSQL As String = "SELECT " & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue] " & _
            "FROM [ProductLevels]"

      ' The caller owns scConnection, and it is never closed here. Fill opens a closed connection
      ' and closes it again, but leaves an open one open.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          ' Create empty DataTable
          Using dtSearchResults As New clsDtProductLevels

            ' Fill DataTable
            sdaDataAdapter.Fill(dtSearchResults)

            ' Output first DataRow
            If dtSearchResults.Rows.Count > 0 Then
              ' Only the first row is kept. With no ORDER BY the server decides which row comes
              ' first, so with several rows the choice is not fixed. The cast relies on
              ' clsDtProductLevels creating clsDrProductLevels rows; otherwise the
              ' InvalidCastException is wrapped below.
              GetDataRow = DirectCast(dtSearchResults.Rows(0), _
                  clsDbProductLevels.clsDrProductLevels)
            End If

          End Using
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbProductLevels.GetDataRow: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

    End Try

  End Function


  ''' <summary>Returns a strongly-typed data row of records from table [ProductLevels]
  ''' with simple equality criteria</summary>
  ''' <param name="scConnection">An open connection to Sql Server.</param>
  ''' <param name="aspParams">SqlParameter list in the form of 
  ''' ("@ColumnName", SomeValue),
  ''' ("@ColumnName2", New Byte() {&H30, &H31, &H32})</param>
  ''' <remarks>The SqlParamter name must be the column name prepended with an '@' character.</remarks>
  Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection, _
                                    ByVal ParamArray aspParams() As SqlParameter) As clsDrProductLevels
    ' Nothing is returned when no row matches every parameter.
    GetDataRow = Nothing
    Try
      ' Create collection for storing parameters
      Dim sqlParameters As New List(Of String)

      ' Create Command
      Dim strSQL As String = "SELECT " & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue] " & _
            "FROM [ProductLevels]"

      ' Create WHERE clause using strongly-typed parameters
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        sqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
      Next

      ' Add WHERE clause if needed
      If sqlParameters.Count > 0 Then
        strSQL += " WHERE " & Join(sqlParameters.ToArray(), " AND ")
      End If

      ' The connection state is left as the caller had it, because Fill restores it after the
      ' query.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          ' Create empty DataTable
          Using dtSearchResults As New clsDtProductLevels

            ' Fill DataTable
            sdaDataAdapter.Fill(dtSearchResults)

            ' Output first DataRow
            If dtSearchResults.Rows.Count > 0 Then
              ' When several rows match, only the first one returned by the server is used.
              GetDataRow = DirectCast(dtSearchResults.Rows(0), _
                  clsDbProductLevels.clsDrProductLevels)
            End If

          End Using
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbProductLevels.GetDataRow: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>Returns a strongly-typed data row with text filter criteria using SQL 'LIKE' criteria 
  ''' from the table [ProductLevels]</summary>
  ''' <param name="scConnection">An open connection to Sql Server.</param>
  ''' <param name="aspParams">SqlParameter list in the form of 
  ''' ("@ColumnName", SomeValue),
  ''' ("@ColumnName2", New Byte() {&H30, &H31, &H32})</param>
  ''' <remarks>The SqlParamter name must be the column name prepended with an '@' character.</remarks>
  Friend Shared Overloads Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDrProductLevels
    ' Nothing is returned when no row matches. String values are matched with LIKE, so "%" and "_"
    ' in them act as wildcards.
    GetDataRowLike = Nothing

    Try
      ' Create collection for storing parameters
      Dim sqlParameters As New List(Of String)

      ' Create Command
      Dim strSQL As String = "SELECT " & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue] " & _
            "FROM [ProductLevels]"

      ' Create WHERE clause using Text data using 'LIKE' criteria and strongly-typed parameters
      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        End If
        If TypeOf sp.Value Is String Then
          sqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
        Else
          sqlParameters.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
        End If
      Next

      ' Add WHERE clause if needed
      If sqlParameters.Count > 0 Then
        strSQL += " WHERE " & Join(sqlParameters.ToArray(), " AND ")
      End If

      ' Runs on the caller's connection and leaves its state unchanged.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          ' Create empty DataTable
          Using dtSearchResults As New clsDtProductLevels

            ' Fill DataTable
            sdaDataAdapter.Fill(dtSearchResults)

            ' Output first DataRow
            If dtSearchResults.Rows.Count > 0 Then
              GetDataRowLike = DirectCast(dtSearchResults.Rows(0), _
                  clsDbProductLevels.clsDrProductLevels)
            End If

          End Using
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbProductLevels.GetDataRow: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>Returns a strongly-typed data row of records from table [ProductLevels]
  ''' defined by the primary key values.</summary>
  ''' <param name="scConnection">An open connection to Sql Server.</param>
  ''' <param name="dtfldProductLevelsDate">The value to match against the <b>fldProductLevelsDate</b> column.</param>
  ''' <param name="strfldProductCode">The value to match against the <b>fldProductCode</b> column.</param>
  Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection, _
                                     ByVal dtfldProductLevelsDate As Date, _
                                     ByVal strfldProductCode As String) As clsDrProductLevels
    ' Nothing is returned when no row has this date and product code.
    GetDataRow = Nothing
    Try
      ' Create Command
      Dim strSQL As String = "SELECT " & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue] " & _
            "FROM [ProductLevels] WHERE [fldProductLevelsDate] = @fldProductLevelsDate AND [fldProductCode] = @fldProductCode"

      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        ' A product code of Nothing is not sent, so the query fails and the error is wrapped
        ' below.
        scCommand.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
        scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          ' Create empty DataTable
          Using dtSearchResults As New clsDtProductLevels

            ' Fill DataTable
            sdaDataAdapter.Fill(dtSearchResults)

            ' Output first DataRow
            If dtSearchResults.Rows.Count > 0 Then
              GetDataRow = DirectCast(dtSearchResults.Rows(0), _
                  clsDbProductLevels.clsDrProductLevels)
            End If

          End Using
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsDbProductLevels.GetDataRow: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

    End Try

  End Function


  ''' <summary>Returns a strongly-typed data table of all records from table [ProductLevels]
  ''' with no filter criteria</summary>
  ''' <param name="scConnection">An open connection to Sql Server.</param>
  Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtProductLevels

    ' Always returns a new table, which is empty when [ProductLevels] has no rows. Nothing is
    ' returned only when an exception is thrown.
    Try
      ' Create Command
      Dim strSQL As String = "SELECT " & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue] " & _
            "FROM [ProductLevels]"

      ' The caller's connection is opened and closed by Fill only if it was closed on entry.
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30

        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          ' Create empty DataTable
          GetDataTable = New clsDtProductLevels

          ' Fill DataTable
          sdaDataAdapter.Fill(GetDataTable)

        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
          "clsDbProductLevels.GetDataTable: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)

    End Try

  End Function

End Class
