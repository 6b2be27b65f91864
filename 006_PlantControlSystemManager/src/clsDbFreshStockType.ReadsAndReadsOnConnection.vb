Option Strict On

Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbFreshStockType


#Region " Private Methods - ORDER BY validation "

  ''' <summary>
  ''' Checks that an ORDER BY list holds only column names, each optionally followed by ASC or DESC.
  ''' </summary>
  ''' <param name="strOrderBy">A string specifying the columns by which data should be ordered.</param>
  ''' <returns>The unchanged ORDER BY list.</returns>
  Private Shared Function ValidOrderBy(ByVal strOrderBy As String) As String

    ' Null or empty text gives a term that leaves the rows unsorted.
    If String.IsNullOrEmpty(strOrderBy) Then
      Return "(SELECT NULL)"
    End If

    ' Terms are split on commas only. A trailing or doubled comma leaves an empty term, which the
    ' pattern rejects. In "fldA, fldB" the term " fldB" passes because surrounding spaces are
    ' allowed.
    For Each strTerm As String In strOrderBy.Split(","c)
      ' A term is one name, either bare word characters or bracketed word characters and spaces,
      ' optionally split into dotted parts, then an optional ASC or DESC in any case.
      ' "[fldFreshStockTypeDescription] desc" and "FreshStockType.fldFreshStockTypeID" pass, while
      ' "fldA ASC DESC" and "fldA + 1" fail.
      If Not Regex.IsMatch(strTerm, "^\s*(\[[\w ]+\]|\w+)(\.(\[[\w ]+\]|\w+))*(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
        ' The whole list is rejected on the first bad term. Callers run this inside their Try, so
        ' the error reaches them wrapped in an ApplicationException like a database error.
        Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
      End If
    Next

    ' The list comes back unchanged, so callers can run the check inline while building their SQL.
    Return strOrderBy

  End Function

#End Region

#Region " Public Methods - GetDataTable and GetDataSet "

  ''' <summary>
  ''' Returns a strongly-typed DataTable of "clsDtFreshStockType" with the record in table "FreshStockType" matching the supplied ID.
  ''' </summary>
  ''' <param name="lngfldFreshStockTypeID">The ID of the fresh stock type.</param>
  ''' <returns>Strongly-typed DataTable "clsDtFreshStockType".</returns>
  Friend Overloads Shared Function GetDataTable(ByVal lngfldFreshStockTypeID As Long) As clsDbFreshStockType.clsDtFreshStockType

    ' Loads the row with the given ID into a new typed table, which is empty when no row matches.
    Try

      Const strSqlSelect As String =
        "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " &
        "FROM [FreshStockType] " &
        "WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlSelect, scConnection)
          ' Thirty seconds. A slower query raises a SqlException, which is wrapped below.
          scCommand.CommandTimeout = 30
          ' AddWithValue infers BigInt from the Long. The name must match @fldFreshStockTypeID in
          ' the query text.
          scCommand.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)
          Using daAdapter As New SqlDataAdapter(scCommand)
            Dim dtFreshStockType As New clsDbFreshStockType.clsDtFreshStockType
            ' An unknown ID leaves the table empty rather than returning Nothing.
            daAdapter.Fill(dtFreshStockType)
            Return dtFreshStockType
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch thrEx As Threading.ThreadAbortException
      ' Rethrown as it is so an abort is not wrapped in the ApplicationException below. The
      ' runtime would raise it again at the end of that catch anyway.
      Throw

    Catch ex As Exception

      ' Every other failure, including a failed Open or a timeout, is wrapped with the original
      ' kept as InnerException. Callers catch ApplicationException and look there for the cause.
      Throw New ApplicationException("clsDbFreshStockType.GetDataTable: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)

    End Try

  End Function


  ''' <summary>
  ''' Returns a strongly-typed DataTable of  "clsDtFreshStockType" with the record in table "FreshStockType" matching the supplied ID.
  ''' </summary>
  ''' <param name="strOrderBy">A string specifying the columns by which data should be ordered, seperated by "ASC, "</param>
  ''' <param name="lngfldFreshStockTypeID">The ID of the fresh stock type.</param>
  ''' <returns>Strongly-typed DataTable "clsDtFreshStockType".</returns>
  Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldFreshStockTypeID As Long) As clsDbFreshStockType.clsDtFreshStockType

    ' Same query as GetDataTable with a caller-supplied sort. With a single-ID filter the sort
    ' only matters if the ID is not unique.
    Try

      Dim strSqlSelect As String =
          "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " &
          "FROM [FreshStockType] " &
          "WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID " &
          "ORDER BY " & ValidOrderBy(strOrderBy)

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlSelect, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)
          Using daAdapter As New SqlDataAdapter(scCommand)
            Dim dtFreshStockType As New clsDbFreshStockType.clsDtFreshStockType
            daAdapter.Fill(dtFreshStockType)
            Return dtFreshStockType
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch thrEx As Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbFreshStockType.GetDataTable: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)

    End Try

  End Function


  ''' <summary>
  ''' Returns a strongly-typed DataSet of "clsDsFreshStockType" with all records in table "FreshStockType".
  ''' </summary>
  ''' <returns>Strongly-typed DataSet "clsDsFreshStockType".</returns>
  Friend Overloads Shared Function GetDataSet() As clsDsFreshStockType

    Try

      ' No WHERE clause, so every row of FreshStockType is loaded.
      Const strSqlSelect As String =
        "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " &
        "FROM [FreshStockType]"

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlSelect, scConnection)
          scCommand.CommandTimeout = 30
          Using daAdapter As New SqlDataAdapter(scCommand)
            Dim dsFreshStockType As New clsDsFreshStockType

            ' The name picks the target table in the data set. If the data set has no table of
            ' that name, Fill adds a new one instead.
            daAdapter.Fill(dsFreshStockType, "FreshStockType")

            Return dsFreshStockType
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch thrEx As Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)

    End Try

  End Function


  ''' <summary>
  ''' Returns a strongly-typed DataSet of "clsDsFreshStockType" with all records in table "FreshStockType".
  ''' </summary>
  ''' <param name="strOrderBy">A string specifying the columns by which data should be ordered, seperated by "ASC, "</param>
  ''' <returns>Strongly-typed DataSet "clsDsFreshStockType".</returns>
  Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsFreshStockType

    Try

      ' Same query as GetDataSet with all rows, sorted by the validated list.
      Dim strSqlSelect As String =
          "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " &
          "FROM [FreshStockType] " &
          "ORDER BY " & ValidOrderBy(strOrderBy)

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlSelect, scConnection)
          scCommand.CommandTimeout = 30
          Using daAdapter As New SqlDataAdapter(scCommand)
            Dim dsFreshStockType As New clsDsFreshStockType

            ' The rows land in the table named "FreshStockType", in the order the server returns
            ' them.
            daAdapter.Fill(dsFreshStockType, "FreshStockType")

            Return dsFreshStockType
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch thrEx As Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)

    End Try

  End Function

#End Region

#Region " Public Methods - Equals WHERE statement"

  ''' <summary>
  ''' Returns a strongly-typed DataSet of  "clsDsFreshStockType" with all records in table "FreshStockType"
  ''' supplied in "WHERE" condition.
  ''' </summary>
  ''' <param name="aspParams">One or more SqlParameters containing search values.</param>
  ''' <returns>Strongly-typed DataSet "clsDsFreshStockType".</returns>
  ''' <remarks>
  ''' A WHERE clause with AND is generated when two or more SqlParameters in the "WHERE condition are supplied.
  ''' </remarks>
  Friend Overloads Shared Function GetDataSet(
    ByVal ParamArray aspParams() As SqlParameter) As clsDsFreshStockType

    ' Builds an equality filter from the parameters; with none, all rows come back.
    Try

      Dim strSqlSelect As String
      Dim aryWhere As New List(Of String)

      strSqlSelect =
        "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " &
        "FROM [FreshStockType]"
      ' An empty ParamArray adds no condition and selects every row. Passing Nothing explicitly
      ' makes this loop throw, and that error is wrapped below.
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' The column is taken from the parameter name. Trim strips "@" from both ends, so
          ' "@fldFreshStockTypeActive" becomes "[fldFreshStockTypeActive] =
          ' @fldFreshStockTypeActive". Every parameter must therefore be named after a column of
          ' FreshStockType.
          aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If aryWhere.Count > 0 Then
        ' Conditions are joined with AND, so two parameters give "WHERE [fldA] = @fldA AND [fldB]
        ' = @fldB" and a row must match both.
        strSqlSelect &= " WHERE " & Join(aryWhere.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlSelect, scConnection)
          scCommand.CommandTimeout = 30
          ' The caller's own parameter objects are added. A SqlParameter can belong to only one
          ' collection at a time, so the same objects cannot be passed to a second call.
          scCommand.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(scCommand)
            Dim dsFreshStockType As New clsDsFreshStockType

            daAdapter.Fill(dsFreshStockType, "FreshStockType")

            Return dsFreshStockType
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch thrEx As Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)

    End Try

  End Function


  ''' <summary>
  ''' Returns a strongly-typed DataSet of "clsDsFreshStockType" with all records in table "FreshStockType"
  ''' supplied in "WHERE" condition.
  ''' </summary>
  ''' <param name="strOrderBy">A string specifying the columns by which data should be ordered, seperated by "ASC, "</param>
  ''' <param name="aspParams">One or more SqlParameters containing search values.</param>
  ''' <returns>Strongly-typed DataSet "clsDsFreshStockType".</returns>
  ''' <remarks>
  ''' A WHERE clause with AND is generated when two or more SqlParameters in the "WHERE condition are supplied.
  ''' </remarks>
  Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String,
    ByVal ParamArray aspParams() As SqlParameter) As clsDsFreshStockType

    ' Equality filter as in GetDataSet, with a validated ORDER BY added last.
    Try

      Dim strSqlSelect As String
      Dim aryWhere As New List(Of String)

      strSqlSelect =
        "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " &
        "FROM [FreshStockType]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' The column name comes from the parameter name with "@" trimmed, as in GetDataSet.
          aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If aryWhere.Count > 0 Then
        strSqlSelect &= " WHERE " & Join(aryWhere.ToArray, " AND ")
      End If
      ' ORDER BY must follow WHERE, so it is appended only after the conditions. The sort list is
      ' checked after the parameter names, so a bad name is reported first.
      strSqlSelect &= " ORDER BY " & ValidOrderBy(strOrderBy)

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlSelect, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(scCommand)
            Dim dsFreshStockType As New clsDsFreshStockType

            daAdapter.Fill(dsFreshStockType, "FreshStockType")

            Return dsFreshStockType
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch thrEx As Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)

    End Try

  End Function

#End Region

#Region " Public Methods - Like WHERE statement "

  ''' <summary>
  ''' Returns a strongly-typed DataSet of  "clsDsFreshStockType" with all records in table "FreshStockType"
  ''' supplied in "WHERE" condition.
  ''' Like string variables in "WHERE" condition. i.e. @Description as "%Search String% as parameter value".
  ''' </summary>
  ''' <param name="aspParams">One or more SqlParameters containing search values.</param>
  ''' <returns>Strongly-typed DataSet "clsDsFreshStockType".</returns>
  ''' <remarks>
  ''' A WHERE clause with AND is generated when two or more SqlParameters in the "WHERE condition are supplied.
  ''' </remarks>
  Friend Overloads Shared Function GetDataSetLike(
    ByVal ParamArray aspParams() As SqlParameter) As clsDsFreshStockType

    ' Like GetDataSet with parameters, except that String values are matched with LIKE.
    Try

      Dim strSqlSelect As String
      Dim aryWhere As New List(Of String)

      strSqlSelect =
        "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " &
        "FROM [FreshStockType]"
      ' Parameter names must start with "@". The rest of each name is used as the column name.
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ElseIf TypeOf spParam.Value Is String Then
          ' A String value switches the test to LIKE, so the caller supplies the wildcards.
          ' "%abc%" matches anywhere, and a value with no wildcard matches whole values only. "_"
          ' and "[" in the value still act as LIKE pattern characters.
          aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          ' Any value that is not a String is compared with "=". A DBNull value therefore matches
          ' no row under the default ANSI_NULLS setting.
          aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If aryWhere.Count > 0 Then
        strSqlSelect &= " WHERE " & Join(aryWhere.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlSelect, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(scCommand)
            Dim dsFreshStockType As New clsDsFreshStockType

            daAdapter.Fill(dsFreshStockType, "FreshStockType")

            Return dsFreshStockType
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch thrEx As Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)

    End Try

  End Function


  ''' <summary>
  ''' Returns a strongly-typed DataSet of  "clsDsFreshStockType" with all records in table "FreshStockType"
  ''' supplied in "WHERE" condition.
  ''' Like string variables in "WHERE" condition. i.e. @Description as "%Search String% as parameter value".
  ''' </summary>
  ''' <param name="strOrderBy">A string specifying the columns by which data should be ordered, seperated by "ASC, "</param>
  ''' <param name="aspParams">One or more SqlParameters containing search values.</param>
  ''' <returns>Strongly-typed DataSet "clsDsFreshStockType".</returns>
  ''' <remarks>
  ''' A WHERE clause with AND is generated when two or more SqlParameters in the "WHERE condition are supplied.
  ''' </remarks>
  Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String,
    ByVal ParamArray aspParams() As SqlParameter) As clsDsFreshStockType

    ' Same filter as GetDataSetLike, with a validated ORDER BY added last.
    Try

      Dim strSqlSelect As String
      Dim aryWhere As New List(Of String)

      strSqlSelect =
        "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " &
        "FROM [FreshStockType]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ElseIf TypeOf spParam.Value Is String Then
          ' String values use LIKE and all others "="; the sort list is added after WHERE, as
          ' ORDER BY must come last.
          aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If aryWhere.Count > 0 Then
        strSqlSelect &= " WHERE " & Join(aryWhere.ToArray, " AND ")
      End If
      ' Checked after the parameter loop, so a bad parameter name is reported before a bad sort
      ' list.
      strSqlSelect &= " ORDER BY " & ValidOrderBy(strOrderBy)

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlSelect, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(scCommand)
            Dim dsFreshStockType As New clsDsFreshStockType

            daAdapter.Fill(dsFreshStockType, "FreshStockType")

            Return dsFreshStockType
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch thrEx As Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)

    End Try

  End Function

#End Region

#Region " Public Methods - Only Equals == or empty WHERE statement "

  ''' <summary>
  ''' Returns a strongly-typed DataSet of  "clsDsFreshStockType" with the record in table "FreshStockType"
  ''' matching the supplied ID.
  ''' </summary>
  ''' <param name="lngfldFreshStockTypeID">The ID of the fresh stock type.</param>
  ''' <returns>Strongly-typed DataSet "clsDsFreshStockType".</returns>
  Friend Overloads Shared Function GetDataSet(ByVal lngfldFreshStockTypeID As Long) As clsDsFreshStockType

    ' An unknown ID returns a data set whose "FreshStockType" table is empty.
    Try

      Const strSqlSelect As String =
        "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " &
        "FROM [FreshStockType] " &
        "WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlSelect, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)
          Using daAdapter As New SqlDataAdapter(scCommand)
            Dim dsFreshStockType As New clsDsFreshStockType
            daAdapter.Fill(dsFreshStockType, "FreshStockType")
            Return dsFreshStockType
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch thrEx As Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)

    End Try

  End Function


  ''' <summary>
  ''' Returns a strongly-typed DataSet of  "clsDsFreshStockType" with the record in table "FreshStockType"
  ''' matching the supplied ID.
  ''' </summary>
  ''' <param name="strOrderBy">A string specifying the columns by which data should be ordered, seperated by "ASC, "</param>
  ''' <param name="lngfldFreshStockTypeID">The ID of the fresh stock type.</param>
  ''' <returns>Strongly-typed DataSet "clsDsFreshStockType".</returns>
  Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldFreshStockTypeID As Long) As clsDsFreshStockType

    ' ID lookup into a data set, sorted by the validated list.
    Try

      Dim strSqlSelect As String =
          "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " &
          "FROM [FreshStockType] " &
          "WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID " &
          "ORDER BY " & ValidOrderBy(strOrderBy)

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlSelect, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)
          Using daAdapter As New SqlDataAdapter(scCommand)
            Dim dsFreshStockType As New clsDsFreshStockType
            daAdapter.Fill(dsFreshStockType, "FreshStockType")
            Return dsFreshStockType
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch thrEx As Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)

    End Try

  End Function


#End Region

#Region " Public Methods - GetRecord"

  ''' <summary>
  ''' Returns a strongly-typed DataSet of "clsDsFreshStockType" with the record in table "FreshStockType"
  ''' matching the supplied ID.
  ''' </summary>
  ''' <param name="lngfldFreshStockTypeID">The ID of the fresh stock type.</param>
  ''' <returns>Strongly-typed DataSet "clsDsFreshStockType".</returns>
  Friend Overloads Shared Function GetRecord(ByVal lngfldFreshStockTypeID As Long) As clsDsFreshStockType

    ' Same query and result shape as GetDataSet(Long); only the method name in the error text
    ' differs.
    Try

      Const strSqlSelect As String =
        "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " &
        "FROM [FreshStockType] " &
        "WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlSelect, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)
          Using daAdapter As New SqlDataAdapter(scCommand)
            Dim dsFreshStockType As New clsDsFreshStockType
            daAdapter.Fill(dsFreshStockType, "FreshStockType")
            Return dsFreshStockType
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch thrEx As Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbFreshStockType.GetRecord: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)

    End Try

  End Function


  ''' <summary>
  ''' Returns a strongly-typed DataSet of  "clsDsFreshStockType" with all records in table "FreshStockType"
  ''' supplied in "WHERE" condition.
  ''' </summary>
  ''' <param name="aspParams">One or more SqlParameters containing search values.</param>
  ''' <returns>Strongly-typed DataSet "clsDsFreshStockType".</returns>
  ''' <remarks>
  ''' A WHERE clause with AND is generated when two or more SqlParameters in the "WHERE condition are supplied.
  ''' </remarks>
  Friend Overloads Shared Function GetRecord(
    ByVal ParamArray aspParams() As SqlParameter) As clsDsFreshStockType

    ' Same equality filter as GetDataSet with parameters; an empty ParamArray returns every row.
    Try

      Dim strSqlSelect As String
      Dim aryWhere As New List(Of String)

      strSqlSelect =
        "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " &
        "FROM [FreshStockType]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          ' Each parameter must be named after a column of FreshStockType.
          aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If aryWhere.Count > 0 Then
        strSqlSelect &= " WHERE " & Join(aryWhere.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlSelect, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(scCommand)
            Dim dsFreshStockType As New clsDsFreshStockType

            daAdapter.Fill(dsFreshStockType, "FreshStockType")

            Return dsFreshStockType
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch thrEx As Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbFreshStockType.GetRecord: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)

    End Try

  End Function


  ''' <summary>
  ''' Returns a strongly-typed DataSet of  "clsDsFreshStockType" with all records in table "FreshStockType"
  ''' supplied in "WHERE" condition.
  ''' Like string variables in "WHERE" condition. i.e. @Description as "%Search String% as parameter value".
  ''' </summary>
  ''' <param name="aspParams">One or more SqlParameters containing search values.</param>
  ''' <returns>Strongly-typed DataSet "clsDsFreshStockType".</returns>
  ''' <remarks>
  ''' A WHERE clause with AND is generated when two or more SqlParameters in the "WHERE condition are supplied.
  ''' </remarks>
  Friend Overloads Shared Function GetRecordLike(
    ByVal ParamArray aspParams() As SqlParameter) As clsDsFreshStockType

    ' Same filter as GetDataSetLike: String values use LIKE with caller-supplied wildcards, and
    ' all others use "=".
    Try

      Dim strSqlSelect As String
      Dim aryWhere As New List(Of String)

      strSqlSelect =
        "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " &
        "FROM [FreshStockType]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ElseIf TypeOf spParam.Value Is String Then
          ' The wildcards must be part of the value, for example "%abc%". LIKE itself adds none.
          aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If aryWhere.Count > 0 Then
        strSqlSelect &= " WHERE " & Join(aryWhere.ToArray, " AND ")
      End If

      Using scConnection As New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSqlSelect, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(scCommand)
            Dim dsFreshStockType As New clsDsFreshStockType

            daAdapter.Fill(dsFreshStockType, "FreshStockType")

            Return dsFreshStockType
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch thrEx As Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbFreshStockType.GetRecord: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)

    End Try

  End Function

#End Region

#Region " Public Methods - GetDataRow"

  ''' <summary>
  ''' Returns the first DataRow of table "FreshStockType".
  ''' </summary>
  ''' <param name="scConnection">An open SqlConnection object.</param>
  ''' <returns>A DataRow "clsDrFreshStockType".</returns>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDbFreshStockType.clsDrFreshStockType

    ' Stays Nothing when no row is found, and Nothing is then returned to the caller.
    Dim drFreshStockType As clsDbFreshStockType.clsDrFreshStockType = Nothing

    Try

      Const strSqlSelect As String =
        "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " &
        "FROM [FreshStockType]"

      ' The caller owns the connection, and it is neither opened nor disposed here. If it is
      ' closed, Fill opens it and closes it again.
      Using scCommand As New SqlCommand(strSqlSelect, scConnection)
        scCommand.CommandTimeout = 30
        Using daAdapter As New SqlDataAdapter(scCommand)
          Using dtFreshStockType As New clsDbFreshStockType.clsDtFreshStockType
            ' The whole table is read even though only one row is kept.
            daAdapter.Fill(dtFreshStockType)
            If dtFreshStockType.Rows.Count > 0 Then
              ' Only the first row is kept. With no ORDER BY, the server decides which row comes
              ' first.
              drFreshStockType = CType(dtFreshStockType.Rows(0), clsDbFreshStockType.clsDrFreshStockType)
            End If
          End Using
        End Using
      End Using

    Catch thrEx As Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbFreshStockType.GetDataRow: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)

    End Try

    Return drFreshStockType

  End Function


  ''' <summary>
  ''' Returns the first DataRow of table "FreshStockType" matching the "WHERE" condition.
  ''' </summary>
  ''' <param name="scConnection">An open SqlConnection object.</param>
  ''' <param name="aspParams">One or more SqlParameters containing search values.</param>
  ''' <returns>A DataRow "clsDrFreshStockType".</returns>
  ''' <remarks>
  ''' A WHERE clause with AND is generated when two or more SqlParameters in the "WHERE condition are supplied.
  ''' </remarks>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection,
    ByVal ParamArray aspParams() As SqlParameter) As clsDbFreshStockType.clsDrFreshStockType

    ' Stays Nothing when no row matches the conditions.
    Dim drFreshStockType As clsDbFreshStockType.clsDrFreshStockType = Nothing

    Try

      Dim strSqlSelect As String
      Dim aryWhere As New List(Of String)

      strSqlSelect =
        "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " &
        "FROM [FreshStockType]"
      ' An empty ParamArray adds no condition, so the first row of the whole table is returned.
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          aryWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If aryWhere.Count > 0 Then
        strSqlSelect &= " WHERE " & Join(aryWhere.ToArray, " AND ")
      End If

      ' The connection belongs to the caller; only the command and adapter are disposed here.
      Using scCommand As New SqlCommand(strSqlSelect, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlDataAdapter(scCommand)
          Using dtFreshStockType As New clsDbFreshStockType.clsDtFreshStockType
            daAdapter.Fill(dtFreshStockType)
            If dtFreshStockType.Rows.Count > 0 Then
              ' With several matches, only the first is returned, in an order the server chooses.
              drFreshStockType = CType(dtFreshStockType.Rows(0), clsDbFreshStockType.clsDrFreshStockType)
            End If
          End Using
        End Using
      End Using

    Catch thrEx As Threading.ThreadAbortException
      Throw

    Catch ex As Exception

      Throw New ApplicationException("clsDbFreshStockType.GetDataRow: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)

    End Try

    Return drFreshStockType

  End Function

#End Region

End Class
