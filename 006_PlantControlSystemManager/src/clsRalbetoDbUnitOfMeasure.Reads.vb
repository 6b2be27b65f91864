' Reads rows of the UnitOfMeasure table into typed tables, typed datasets and a single typed row,
' each method opening its own connection from the shared connection string except GetDataRow,
' which runs on a connection the caller supplies. Filters come either as a single ID value or as a
' ParamArray of SqlParameters whose names, minus the '@', become column names in an AND-joined
' WHERE clause; the Like variants test String values with LIKE and all other values with =. Caller
' sort text passes through ValidateUnitOfMeasureOrderBy before it is appended after ORDER BY. Each
' method rethrows a thread abort unchanged and wraps any other failure in an ApplicationException
' that keeps the original as its inner exception.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsRalbetoDbUnitOfMeasure

  ''' <summary>
  ''' Whitelist that the validator matches sort columns against; it mirrors the three columns every
  ''' SELECT here returns, so a column added to the queries also needs an entry here before callers
  ''' can sort on it.
  ''' </summary>
  Private Shared ReadOnly astrUnitOfMeasureSortColumns() As String = {"UnitOfMeasureID", "UnitOfMeasureDescription", "UnitOfMeasureActive"}

  ''' <summary>
  ''' Checks a caller's ORDER BY text against the column list and returns the same text unchanged,
  ''' so spacing and brackets reach SQL exactly as given. Null or empty input leaves the rows
  ''' unsorted. Each comma-separated term must be a listed column, optionally followed by ASC or
  ''' DESC, matched without regard to case. Any other term raises ArgumentException for the whole
  ''' expression.
  ''' </summary>
  Private Shared Function ValidateUnitOfMeasureOrderBy(ByVal strOrderBy As String) As String
    ' Callers always append " ORDER BY " before this result, so an empty request still needs a
    ' syntactically valid expression; ordering by a constant subquery satisfies SQL Server without
    ' imposing any order.
    If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"
    ' Each comma-separated piece is checked on its own; a trailing comma, as in
    ' "UnitOfMeasureID,", yields an empty term that fails the part-count test below.
    For Each strTerm As String In strOrderBy.Split(","c)
      ' Removing empty entries tolerates runs of spaces, so "  UnitOfMeasureDescription   DESC "
      ' gives two parts, while a whitespace-only string, which got past the null-or-empty test,
      ' gives zero parts and is rejected.
      Dim astrParts() As String = strTerm.Trim().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
      ' A term of more than two parts, such as "UnitOfMeasureID DESC NULLS", is refused because
      ' only a column and one direction word are allowed.
      If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
        Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
      End If
      ' Brackets are stripped only for the comparison, and the returned text keeps them; all
      ' leading '[' and trailing ']' characters go, so "[UnitOfMeasureID]" matches the list entry
      ' UnitOfMeasureID.
      Dim strColumn As String = astrParts(0).TrimStart("["c).TrimEnd("]"c)
      ' The comparison is ordinal and ignores case, so "unitofmeasureactive" passes too.
      If Not Array.Exists(astrUnitOfMeasureSortColumns, Function(strName) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase)) Then
        Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
      End If
      ' The direction word is optional; when present, only ASC or DESC in any casing is accepted,
      ' so "UnitOfMeasureID descending" throws.
      If astrParts.Length = 2 AndAlso Not (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
        Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
      End If
    Next
    ' Example: "UnitOfMeasureDescription desc, [UnitOfMeasureID]" splits into two terms that both
    ' pass, and the whole original string, spacing and brackets included, is returned.
    Return strOrderBy
  End Function

  ''' <summary>
  ''' Builds a filtered, sorted SELECT and fills a new typed table. String parameters become LIKE
  ''' tests, so wildcards such as '%' must already be in the parameter value; any other value type,
  ''' a Boolean for the active flag for instance, becomes an equality test.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort( _
   ByVal strOrderBy As String, _
   ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtUnitOfMeasure

    ' The '@' check and the sort validator both run inside this Try, so their exceptions reach the
    ' caller wrapped in an ApplicationException with the original kept as InnerException.
    Try
      Dim aclsColumns As New System.Collections.Generic.List(Of String)
      Dim strSQL As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"
      ' With no parameters the loop adds nothing and the WHERE clause is left out, so the whole
      ' table comes back in the requested order.
      For Each spParam As SqlClient.SqlParameter In aspParams
        ' The column name is taken from the parameter name, and a name without '@' would leave a
        ' placeholder the query could not bind, so it is refused before any SQL runs.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          ' Trim removes '@' from both ends of the name; "@UnitOfMeasureDescription" with value
          ' "kg%" adds "[UnitOfMeasureDescription] LIKE @UnitOfMeasureDescription".
          aclsColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          ' A value of Nothing or DBNull is not a String, so it lands here with an equality test.
          aclsColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If aclsColumns.Count > 0 Then
        ' Conditions are joined with AND, so a row must satisfy every parameter. Example: a String
        ' @UnitOfMeasureDescription and a Boolean @UnitOfMeasureActive give "WHERE
        ' [UnitOfMeasureDescription] LIKE @UnitOfMeasureDescription AND [UnitOfMeasureActive] =
        ' @UnitOfMeasureActive".
        strSQL &= " WHERE " & Microsoft.VisualBasic.Join(aclsColumns.ToArray(), " AND ")
      End If
      ' ORDER BY has to follow the WHERE clause, so it is appended only after the filter is
      ' complete; a null or empty sort string still produces a valid clause.
      strSQL &= " ORDER BY " & ValidateUnitOfMeasureOrderBy(strOrderBy)

      ' Using disposes the connection both on the Return inside the block and when an exception
      ' escapes, so it is released on every path.
      Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
          ' Fifteen seconds; a query that runs longer raises a SqlException, which the general
          ' catch below wraps.
          scCommand.CommandTimeout = 15
          ' The caller's own SqlParameter objects are attached here; ADO.NET lets a parameter
          ' belong to one collection at a time, so passing an instance already held by another
          ' command's collection raises an exception.
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
            Dim dtDataTable As New clsRalbetoDtUnitOfMeasure()
            ' The adapter maps result columns onto the typed table's columns by name.
            sdaDataAdapter.Fill(dtDataTable)

            Return dtDataTable
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch threadAbortException As System.Threading.ThreadAbortException
      ' Rethrown unchanged so the general handler cannot wrap it; this catch must stay above the
      ' System.Exception catch, because the first matching catch wins.
      Throw

    Catch excExc As System.Exception
      ' The new message puts a method-and-table label before the original text, and the original
      ' exception rides along as InnerException for diagnosis.
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: Error retrieving data from table ""UnitOfMeasure"": " & excExc.Message, excExc)

    End Try
  End Function

  ''' <summary>
  ''' Fetches the rows whose ID equals the argument; an ID with no row, zero or negative included,
  ''' yields an empty table rather than an error.
  ''' </summary>
  Friend Shared Function GetDataTable( _
   ByVal intUnitOfMeasureID As Integer) As clsRalbetoDtUnitOfMeasure

    Try
      Dim strSQL As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure] WHERE [UnitOfMeasureID] = @UnitOfMeasureID"

      Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          ' AddWithValue infers an int SQL type from the Integer argument.
          scCommand.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)
          Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
            Dim dtDataTable As New clsRalbetoDtUnitOfMeasure()
            sdaDataAdapter.Fill(dtDataTable)

            Return dtDataTable
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch threadAbortException As System.Threading.ThreadAbortException
      Throw

    Catch excExc As System.Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: Error retrieving data from table ""UnitOfMeasure"": " & excExc.Message, excExc)

    End Try
  End Function

  ''' <summary>
  ''' Same ID lookup as GetDataTable plus caller sort text; the order string is validated while the
  ''' statement is built, before the connection opens, so a bad sort fails without touching the
  ''' database.
  ''' </summary>
  Friend Shared Function GetDataTableSort( _
   ByVal strOrderBy As String, _
   ByVal intUnitOfMeasureID As Integer) As clsRalbetoDtUnitOfMeasure

    Try
      Dim strSQL As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure] WHERE [UnitOfMeasureID] = @UnitOfMeasureID ORDER BY " & ValidateUnitOfMeasureOrderBy(strOrderBy)

      Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)
          Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
            Dim dtDataTable As New clsRalbetoDtUnitOfMeasure()
            sdaDataAdapter.Fill(dtDataTable)

            Return dtDataTable
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch threadAbortException As System.Threading.ThreadAbortException
      Throw

    Catch excExc As System.Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: Error retrieving data from table ""UnitOfMeasure"": " & excExc.Message, excExc)

    End Try
  End Function


  ''' <summary>
  ''' Returns every row, unfiltered and unsorted, in a new typed dataset.
  ''' </summary>
  Friend Shared Function GetDataSet() As clsRalbetoDsUnitOfMeasure

    Try
      Dim strSQL As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

      Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
            Dim dsDataSet As New clsRalbetoDsUnitOfMeasure()
            ' Filling with a table name puts the rows into the dataset table called UnitOfMeasure,
            ' creating it if the dataset lacks one, so consumers read the results under that name.
            sdaDataAdapter.Fill(dsDataSet, "UnitOfMeasure")

            Return dsDataSet
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch threadAbortException As System.Threading.ThreadAbortException
      Throw

    Catch excExc As System.Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: Error retrieving data from table ""UnitOfMeasure"": " & excExc.Message, excExc)

    End Try
  End Function

  ''' <summary>
  ''' Whole table, ordered by the validated sort text; with a null or empty sort the server's own
  ''' order applies.
  ''' </summary>
  Friend Shared Function GetDataSetSort( _
   ByVal strOrderBy As String) As clsRalbetoDsUnitOfMeasure

    Try
      Dim strSQL As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure] ORDER BY " & ValidateUnitOfMeasureOrderBy(strOrderBy)

      Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
            Dim dsDataSet As New clsRalbetoDsUnitOfMeasure()
            sdaDataAdapter.Fill(dsDataSet, "UnitOfMeasure")

            Return dsDataSet
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch threadAbortException As System.Threading.ThreadAbortException
      Throw

    Catch excExc As System.Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: Error retrieving data from table ""UnitOfMeasure"": " & excExc.Message, excExc)

    End Try
  End Function


  ''' <summary>
  ''' Exact-match filter: unlike the Like variants, every parameter, strings included, is compared
  ''' with =, so a value of "kg%" matches only that literal text.
  ''' </summary>
  Friend Shared Function GetDataSet( _
   ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsUnitOfMeasure

    Try
      Dim aclsColumns As New System.Collections.Generic.List(Of String)
      Dim strSQL As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Same name-to-column rule as the LIKE builders, for example "@UnitOfMeasureActive"
        ' becomes "[UnitOfMeasureActive] = @UnitOfMeasureActive", whatever the value type.
        aclsColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If aclsColumns.Count > 0 Then
        strSQL &= " WHERE " & Microsoft.VisualBasic.Join(aclsColumns.ToArray(), " AND ")
      End If

      Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
            Dim dsDataSet As New clsRalbetoDsUnitOfMeasure()
            sdaDataAdapter.Fill(dsDataSet, "UnitOfMeasure")

            Return dsDataSet
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch threadAbortException As System.Threading.ThreadAbortException
      Throw

    Catch excExc As System.Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: Error retrieving data from table ""UnitOfMeasure"": " & excExc.Message, excExc)

    End Try
  End Function

  ''' <summary>
  ''' Combines the exact-match filter of the parameter GetDataSet with the validated sort, in
  ''' WHERE-then-ORDER BY order.
  ''' </summary>
  Friend Shared Function GetDataSetSort( _
   ByVal strOrderBy As String, _
   ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsUnitOfMeasure

    Try
      Dim aclsColumns As New System.Collections.Generic.List(Of String)
      Dim strSQL As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        aclsColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If aclsColumns.Count > 0 Then
        strSQL &= " WHERE " & Microsoft.VisualBasic.Join(aclsColumns.ToArray(), " AND ")
      End If
      strSQL &= " ORDER BY " & ValidateUnitOfMeasureOrderBy(strOrderBy)

      Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
            Dim dsDataSet As New clsRalbetoDsUnitOfMeasure()
            sdaDataAdapter.Fill(dsDataSet, "UnitOfMeasure")

            Return dsDataSet
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch threadAbortException As System.Threading.ThreadAbortException
      Throw

    Catch excExc As System.Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: Error retrieving data from table ""UnitOfMeasure"": " & excExc.Message, excExc)

    End Try
  End Function

  ''' <summary>
  ''' Dataset form of the LIKE filter, without sorting, so matching rows come back in server order.
  ''' </summary>
  Friend Shared Function GetDataSetLike( _
   ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsUnitOfMeasure

    Try
      Dim aclsColumns As New System.Collections.Generic.List(Of String)
      Dim strSQL As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          ' The String test looks at the value's runtime type, not the parameter's SqlDbType, so a
          ' numeric column given a String value is also compared with LIKE.
          aclsColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          aclsColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If aclsColumns.Count > 0 Then
        strSQL &= " WHERE " & Microsoft.VisualBasic.Join(aclsColumns.ToArray(), " AND ")
      End If

      Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
            Dim dsDataSet As New clsRalbetoDsUnitOfMeasure()
            sdaDataAdapter.Fill(dsDataSet, "UnitOfMeasure")

            Return dsDataSet
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch threadAbortException As System.Threading.ThreadAbortException
      Throw

    Catch excExc As System.Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: Error retrieving data from table ""UnitOfMeasure"": " & excExc.Message, excExc)

    End Try
  End Function

  ''' <summary>
  ''' Dataset form of GetDataTableLikeSort; it builds the same WHERE and ORDER BY text and differs
  ''' only in the container it fills.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort( _
   ByVal strOrderBy As String, _
   ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsUnitOfMeasure

    Try
      Dim aclsColumns As New System.Collections.Generic.List(Of String)
      Dim strSQL As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          aclsColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          aclsColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If aclsColumns.Count > 0 Then
        strSQL &= " WHERE " & Microsoft.VisualBasic.Join(aclsColumns.ToArray(), " AND ")
      End If
      strSQL &= " ORDER BY " & ValidateUnitOfMeasureOrderBy(strOrderBy)

      Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
            Dim dsDataSet As New clsRalbetoDsUnitOfMeasure()
            sdaDataAdapter.Fill(dsDataSet, "UnitOfMeasure")

            Return dsDataSet
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch threadAbortException As System.Threading.ThreadAbortException
      Throw

    Catch excExc As System.Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: Error retrieving data from table ""UnitOfMeasure"": " & excExc.Message, excExc)

    End Try
  End Function


  ''' <summary>
  ''' ID lookup into a dataset; with no matching ID the UnitOfMeasure table in the set is simply
  ''' empty.
  ''' </summary>
  Friend Shared Function GetDataSet( _
   ByVal intUnitOfMeasureID As Integer) As clsRalbetoDsUnitOfMeasure

    Try
      Dim strSQL As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure] WHERE [UnitOfMeasureID] = @UnitOfMeasureID"

      Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)
          Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
            Dim dsDataSet As New clsRalbetoDsUnitOfMeasure()
            sdaDataAdapter.Fill(dsDataSet, "UnitOfMeasure")

            Return dsDataSet
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch threadAbortException As System.Threading.ThreadAbortException
      Throw

    Catch excExc As System.Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: Error retrieving data from table ""UnitOfMeasure"": " & excExc.Message, excExc)

    End Try
  End Function

  ''' <summary>
  ''' Dataset counterpart of GetDataTableSort; the sort is checked while the statement string is
  ''' built, ahead of opening the connection.
  ''' </summary>
  Friend Shared Function GetDataSetSort( _
   ByVal strOrderBy As String, _
   ByVal intUnitOfMeasureID As Integer) As clsRalbetoDsUnitOfMeasure

    Try
      Dim strSQL As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure] WHERE [UnitOfMeasureID] = @UnitOfMeasureID ORDER BY " & ValidateUnitOfMeasureOrderBy(strOrderBy)

      Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)
          Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
            Dim dsDataSet As New clsRalbetoDsUnitOfMeasure()
            sdaDataAdapter.Fill(dsDataSet, "UnitOfMeasure")

            Return dsDataSet
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch threadAbortException As System.Threading.ThreadAbortException
      Throw

    Catch excExc As System.Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: Error retrieving data from table ""UnitOfMeasure"": " & excExc.Message, excExc)

    End Try
  End Function


  ''' <summary>
  ''' Runs the same query and returns the same kind of result as GetDataSet with an ID; only the
  ''' label in the error message differs.
  ''' </summary>
  Friend Shared Function GetRecord( _
   ByVal intUnitOfMeasureID As Integer) As clsRalbetoDsUnitOfMeasure

    Try
      Dim strSQL As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure] WHERE [UnitOfMeasureID] = @UnitOfMeasureID"

      Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)
          Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
            Dim dsDataSet As New clsRalbetoDsUnitOfMeasure()
            sdaDataAdapter.Fill(dsDataSet, "UnitOfMeasure")

            Return dsDataSet
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch threadAbortException As System.Threading.ThreadAbortException
      Throw

    Catch excExc As System.Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetRecord: Error retrieving data from table ""UnitOfMeasure"": " & excExc.Message, excExc)

    End Try
  End Function


  ''' <summary>
  ''' Exact-match filter identical to the parameter GetDataSet apart from the error label; an empty
  ''' parameter list returns all rows.
  ''' </summary>
  Friend Shared Function GetRecord( _
   ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsUnitOfMeasure

    Try
      Dim aclsColumns As New System.Collections.Generic.List(Of String)
      Dim strSQL As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        aclsColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If aclsColumns.Count > 0 Then
        strSQL &= " WHERE " & Microsoft.VisualBasic.Join(aclsColumns.ToArray(), " AND ")
      End If

      Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
            Dim dsDataSet As New clsRalbetoDsUnitOfMeasure()
            sdaDataAdapter.Fill(dsDataSet, "UnitOfMeasure")

            Return dsDataSet
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch threadAbortException As System.Threading.ThreadAbortException
      Throw

    Catch excExc As System.Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetRecord: Error retrieving data from table ""UnitOfMeasure"": " & excExc.Message, excExc)

    End Try
  End Function

  ''' <summary>
  ''' LIKE filter identical to GetDataSetLike apart from the error label.
  ''' </summary>
  Friend Shared Function GetRecordLike( _
   ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsUnitOfMeasure

    Try
      Dim aclsColumns As New System.Collections.Generic.List(Of String)
      Dim strSQL As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          ' As in the other Like builders, a String value such as "%g" becomes a pattern test, so
          ' callers control matching through the wildcards they put in the value.
          aclsColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          aclsColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If aclsColumns.Count > 0 Then
        strSQL &= " WHERE " & Microsoft.VisualBasic.Join(aclsColumns.ToArray(), " AND ")
      End If

      Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
            Dim dsDataSet As New clsRalbetoDsUnitOfMeasure()
            sdaDataAdapter.Fill(dsDataSet, "UnitOfMeasure")

            Return dsDataSet
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch threadAbortException As System.Threading.ThreadAbortException
      Throw

    Catch excExc As System.Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetRecord: Error retrieving data from table ""UnitOfMeasure"": " & excExc.Message, excExc)

    End Try
  End Function


  ''' <summary>
  ''' Runs on the caller's connection, which this method neither opens nor disposes;
  ''' DataAdapter.Fill opens a closed connection and closes it again afterwards, and leaves an open
  ''' one open. The query has no WHERE or ORDER BY, so the row returned is whichever one the server
  ''' lists first.
  ''' </summary>
  Friend Shared Function GetDataRow( _
   ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsRalbetoDrUnitOfMeasure

    ' Stays Nothing when the table has no rows, which is how callers learn that nothing was found.
    Dim drDataRow As clsRalbetoDrUnitOfMeasure = Nothing

    Try
      Dim strSQL As String = "SELECT [UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive] FROM [UnitOfMeasure]"

      Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 15
        Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
          Using dtTable As New clsRalbetoDtUnitOfMeasure()
            sdaDataAdapter.Fill(dtTable)
            If dtTable.Rows.Count > 0 Then
              ' The cast requires the typed table to produce rows of this type; otherwise an
              ' InvalidCastException is raised and wrapped by the general catch. Only row 0 is
              ' kept.
              drDataRow = CType(dtTable.Rows(0), clsRalbetoDrUnitOfMeasure)
            End If
          End Using
        End Using
      End Using

    Catch threadAbortException As System.Threading.ThreadAbortException
      Throw

    Catch excExc As System.Exception
      Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataRow: Error retrieving data from table ""UnitOfMeasure"": " & excExc.Message, excExc)

    End Try

    ' Returned after the Try so the Nothing result for an empty table also reaches the caller.
    Return drDataRow

  End Function

End Class
