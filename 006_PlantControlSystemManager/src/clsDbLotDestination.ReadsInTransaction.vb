' Reads rows of the LotDestination table (columns fldLotID and DestfldKillDestinationID) on a
' connection and transaction the caller supplies, and returns them either as a clsDtLotDestination
' table or inside a clsDsLotDestination data set under the table name LotDestination. Each method
' builds one SELECT text, attaches its parameters and lets a SqlDataAdapter fill a new result
' object, inside nested Using blocks that dispose the command and adapter on success and on
' failure. The filter overloads turn each SqlParameter name into a column condition and join the
' conditions with AND. The Like variants compare string values with LIKE, and the Sort variants
' append an ORDER BY built by OrderByTerm after any WHERE clause. Apart from a thread abort, every
' failure reaches the caller as an ApplicationException that wraps the original exception.
Imports System.Data.SqlClient
Imports System.Text

Partial Friend NotInheritable Class clsDbLotDestination

#Region " Methods - Public "

#Region " Methods - Public GetDataTable "

  ''' <summary>
  ''' Returns every row ordered by strOrderBy. That text is appended to the SQL as given, so it must
  ''' be a valid ORDER BY list such as "[fldLotID] DESC". An empty string leaves the rows
  ''' unsorted.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction) As clsDtLotDestination

    ' *** Define SQL SELECT command.
    Dim strSQL As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination] ORDER BY " & OrderByTerm(strOrderBy)

    ' Only the command and fill steps are guarded here; the SQL text is built before the Try, so
    ' an exception thrown while OrderByTerm runs is not wrapped by the handlers below.
    Try

      ' *** Fill in data table.
      Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
        ' Thirty seconds is the limit for a single execution; a query that runs longer raises a
        ' SqlException, which the general handler wraps.
        cmdToExecute.CommandTimeout = 30
        Using adpToExecute As New SqlDataAdapter(cmdToExecute)
          ' The function-name variable holds the result, and the adapter fills it in place; if
          ' Fill throws, the handler rethrows, so the caller never receives a partly filled table.
          GetDataTableSort = New clsDtLotDestination
          adpToExecute.Fill(GetDataTableSort)
        End Using
      End Using

      ' *** Handle exceptions.
    Catch exThread As Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged so the general handler below does not turn it into an
      ' ApplicationException.
      Throw
    Catch ex As Exception
      ' The original exception stays as InnerException and its message is copied into the new
      ' text, so callers see the database error without unwrapping it.
      Throw New ApplicationException("clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
    End Try

  End Function
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDtLotDestination

    Try

      ' *** Define SQL SELECT command and WHERE clause.
      Dim sbSelect As New StringBuilder
      ' Collects one condition string per parameter, in the order the parameters were passed, so
      ' the WHERE text matches the order of the arguments.
      Dim alsWhere As New ArrayList
      sbSelect.Append("SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]")

      ' *** Add WHERE conditions to command, if any.
      Dim pmParam As SqlParameter
      For Each pmParam In aspParams
        ' This check is inside the Try, so its ApplicationException is caught below and wrapped in
        ' a second ApplicationException; the caller sees the '@' message inside the outer message.
        ' A Nothing entry in the array fails here with a NullReferenceException, which is wrapped
        ' the same way.
        If pmParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
        ' Example: a parameter named "@fldLotID" gives "[fldLotID] = @fldLotID". Trim removes '@'
        ' from both ends of the name, and the original name stays as the placeholder that the
        ' command binds.
        alsWhere.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pmParam.ParameterName)
      Next
      ' Example: the parameters @fldLotID and @DestfldKillDestinationID produce " WHERE [fldLotID]
      ' = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID".
      If alsWhere.Count > 0 Then sbSelect.Append(" WHERE " & String.Join(" AND ", alsWhere.ToArray()))

      ' *** Fill in data table.
      Using cmdToExecute As New SqlCommand(sbSelect.ToString, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        ' The caller's parameter objects are added as they are, so their values and types go to
        ' the server unchanged. An object already held by another command's parameter collection
        ' makes AddRange throw, and that error is wrapped below.
        cmdToExecute.Parameters.AddRange(aspParams)
        Using adpToExecute As New SqlDataAdapter(cmdToExecute)
          GetDataTable = New clsDtLotDestination
          ' With no matching rows the table comes back empty rather than Nothing.
          adpToExecute.Fill(GetDataTable)
        End Using
      End Using

      ' *** Handle exceptions.
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
    End Try

  End Function
  ''' <summary>
  ''' Equality filter plus sorting: the conditions are built exactly as in the unsorted overload,
  ''' and the ORDER BY is appended only after the WHERE clause, because SQL requires that order.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDtLotDestination

    Try

      ' *** Define SQL SELECT command and WHERE clause.
      Dim sbSelect As New StringBuilder
      Dim alsWhere As New ArrayList
      sbSelect.Append("SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]")

      ' *** Add WHERE conditions to command, if any.
      Dim pmParam As SqlParameter
      For Each pmParam In aspParams
        If pmParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
        alsWhere.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pmParam.ParameterName)
      Next
      If alsWhere.Count > 0 Then sbSelect.Append(" WHERE " & String.Join(" AND ", alsWhere.ToArray()))
      ' Appended even when there are no parameters, which gives "SELECT ... FROM [LotDestination]
      ' ORDER BY ..." and sorts the whole table.
      sbSelect.Append(" ORDER BY " & OrderByTerm(strOrderBy))

      ' *** Fill in data table.
      Using cmdToExecute As New SqlCommand(sbSelect.ToString, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddRange(aspParams)
        Using adpToExecute As New SqlDataAdapter(cmdToExecute)
          GetDataTableSort = New clsDtLotDestination
          adpToExecute.Fill(GetDataTableSort)
        End Using
      End Using

      ' *** Handle exceptions.
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
    End Try

  End Function
  ''' <summary>
  ''' Pattern filter: string-valued parameters are matched with LIKE, so the caller must put
  ''' wildcards such as '%' or '_' into the value. Parameters of any other type are still compared
  ''' with '='.
  ''' </summary>
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDtLotDestination

    Try

      ' *** Define SQL SELECT command and WHERE clause.
      Dim sbSelect As New StringBuilder
      Dim alsWhere As New ArrayList
      sbSelect.Append("SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]")

      ' *** Add WHERE conditions to command, if any.
      Dim pmParam As SqlParameter
      For Each pmParam In aspParams
        If pmParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
        ' The choice depends on the runtime type of Value. A parameter whose Value is Nothing or
        ' DBNull, or one that only sets SqlDbType without a string value, falls through to the '='
        ' branch.
        If TypeOf pmParam.Value Is String Then
          ' Example: "@fldLotID" with the value "12%" gives "[fldLotID] LIKE @fldLotID" and
          ' matches any value that starts with 12. A string with no wildcard behaves like
          ' equality.
          alsWhere.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pmParam.ParameterName)
        Else
          ' A numeric value such as 7 gives "[fldLotID] = @fldLotID", so Like and equality
          ' conditions can be mixed within one AND chain.
          alsWhere.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pmParam.ParameterName)
        End If
      Next
      If alsWhere.Count > 0 Then sbSelect.Append(" WHERE " & String.Join(" AND ", alsWhere.ToArray()))

      ' *** Fill in data table.
      Using cmdToExecute As New SqlCommand(sbSelect.ToString, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddRange(aspParams)
        Using adpToExecute As New SqlDataAdapter(cmdToExecute)
          GetDataTableLike = New clsDtLotDestination
          adpToExecute.Fill(GetDataTableLike)
        End Using
      End Using

      ' *** Handle exceptions.
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
    End Try

  End Function
  ''' <summary>
  ''' Pattern filter plus sorting: the same per-parameter choice between LIKE and '=' as
  ''' GetDataTableLike, followed by the ORDER BY term.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                              ByVal ParamArray aspParams() As SqlParameter) As clsDtLotDestination

    Try

      ' *** Define SQL SELECT command and WHERE clause.
      Dim sbSelect As New StringBuilder
      Dim alsWhere As New ArrayList
      sbSelect.Append("SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]")

      ' *** Add WHERE conditions to command, if any.
      Dim pmParam As SqlParameter
      For Each pmParam In aspParams
        If pmParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
        If TypeOf pmParam.Value Is String Then
          alsWhere.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pmParam.ParameterName)
        Else
          alsWhere.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pmParam.ParameterName)
        End If
      Next
      If alsWhere.Count > 0 Then sbSelect.Append(" WHERE " & String.Join(" AND ", alsWhere.ToArray()))
      ' The ORDER BY goes after the whole WHERE text, so adding more conditions later must happen
      ' before this line.
      sbSelect.Append(" ORDER BY " & OrderByTerm(strOrderBy))

      ' *** Fill in data table.
      Using cmdToExecute As New SqlCommand(sbSelect.ToString, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddRange(aspParams)
        Using adpToExecute As New SqlDataAdapter(cmdToExecute)
          GetDataTableLikeSort = New clsDtLotDestination
          adpToExecute.Fill(GetDataTableLikeSort)
        End Using
      End Using

      ' *** Handle exceptions.
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
    End Try

  End Function
  ''' <summary>
  ''' Exact match on both columns. The two Long values are bound as parameters and not spliced into
  ''' the text, and only rows where both columns match are returned.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal lngfldLotID As Long, _
                                      ByVal lngDestfldKillDestinationID As Long) As clsDtLotDestination

    ' *** Define SQL SELECT command.
    Dim strSQL As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination] WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID"

    Try

      ' *** Fill in data table.
      Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        ' AddWithValue infers the parameter type from the Long argument (BigInt); the placeholder
        ' names must match the ones written in strSQL.
        cmdToExecute.Parameters.AddWithValue("@fldLotID", lngfldLotID)
        cmdToExecute.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)
        Using adpToExecute As New SqlDataAdapter(cmdToExecute)
          GetDataTable = New clsDtLotDestination
          adpToExecute.Fill(GetDataTable)
        End Using
      End Using

      ' *** Handle exceptions.
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
    End Try

  End Function
  ''' <summary>
  ''' Same two-column match as the overload above, with OrderByTerm's output appended last; with
  ''' both columns fixed, the sort only changes the order among rows that share these two values.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal lngfldLotID As Long, _
                                          ByVal lngDestfldKillDestinationID As Long) As clsDtLotDestination

    ' *** Define SQL SELECT command.
    Dim strSQL As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination] WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID ORDER BY " & OrderByTerm(strOrderBy)

    Try

      ' *** Fill in data table.
      Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddWithValue("@fldLotID", lngfldLotID)
        cmdToExecute.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)
        Using adpToExecute As New SqlDataAdapter(cmdToExecute)
          GetDataTableSort = New clsDtLotDestination
          adpToExecute.Fill(GetDataTableSort)
        End Using
      End Using

      ' *** Handle exceptions.
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " Methods - Public GetDataSet "

  ''' <summary>
  ''' Returns every row of the table inside a new data set, with no filter or sort.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction) As clsDsLotDestination

    ' *** Define SQL SELECT command.
    Dim strSQL As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"

    Try

      ' *** Fill in data set.
      Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        Using adpToExecute As New SqlDataAdapter(cmdToExecute)
          GetDataSet = New clsDsLotDestination
          ' Naming the target table makes the rows land in the set's table called LotDestination;
          ' the adapter creates that table only if the set does not already contain it.
          adpToExecute.Fill(GetDataSet, "LotDestination")
        End Using
      End Using

      ' *** Handle exceptions.
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
    End Try

  End Function
  ''' <summary>
  ''' Whole table, sorted: the ORDER BY term comes from OrderByTerm and is part of the SQL text
  ''' before the Try, unlike the filtered overloads, which build their text inside it.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction) As clsDsLotDestination

    ' *** Define SQL SELECT command.
    Dim strSQL As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination] ORDER BY " & OrderByTerm(strOrderBy)

    Try

      ' *** Fill in data set.
      Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        Using adpToExecute As New SqlDataAdapter(cmdToExecute)
          GetDataSetSort = New clsDsLotDestination
          adpToExecute.Fill(GetDataSetSort, "LotDestination")
        End Using
      End Using

      ' *** Handle exceptions.
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
    End Try

  End Function
  ''' <summary>
  ''' Data-set form of the equality filter: the same name-to-column rule and AND joining as
  ''' GetDataTable with parameters, but the rows are placed in the LotDestination table of a new
  ''' set.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal ParamArray aspParams() As SqlParameter) As clsDsLotDestination

    Try

      ' *** Define SQL SELECT command and WHERE clause.
      Dim sbSelect As New StringBuilder
      Dim alsWhere As New ArrayList
      sbSelect.Append("SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]")

      ' *** Add WHERE conditions to command, if any.
      Dim pmParam As SqlParameter
      For Each pmParam In aspParams
        ' As in the table overloads, this ApplicationException is caught by the handler below and
        ' wrapped, so the caller receives it as an inner exception.
        If pmParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
        alsWhere.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pmParam.ParameterName)
      Next
      If alsWhere.Count > 0 Then sbSelect.Append(" WHERE " & String.Join(" AND ", alsWhere.ToArray()))

      ' *** Fill in data set.
      Using cmdToExecute As New SqlCommand(sbSelect.ToString, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        ' Parameter values are bound here, after the text is complete; the placeholders in the
        ' WHERE text are the same names the caller used.
        cmdToExecute.Parameters.AddRange(aspParams)
        Using adpToExecute As New SqlDataAdapter(cmdToExecute)
          GetDataSet = New clsDsLotDestination
          adpToExecute.Fill(GetDataSet, "LotDestination")
        End Using
      End Using

      ' *** Handle exceptions.
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
    End Try

  End Function
  ''' <summary>
  ''' Data-set form of the sorted equality filter: WHERE conditions first, then ORDER BY, then the
  ''' fill into the LotDestination table.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDsLotDestination

    Try

      ' *** Define SQL SELECT command and WHERE clause.
      Dim sbSelect As New StringBuilder
      Dim alsWhere As New ArrayList
      sbSelect.Append("SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]")

      ' *** Add WHERE conditions to command, if any.
      Dim pmParam As SqlParameter
      For Each pmParam In aspParams
        If pmParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
        alsWhere.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pmParam.ParameterName)
      Next
      If alsWhere.Count > 0 Then sbSelect.Append(" WHERE " & String.Join(" AND ", alsWhere.ToArray()))
      ' With an empty parameter list the result is the whole table in sorted order.
      sbSelect.Append(" ORDER BY " & OrderByTerm(strOrderBy))

      ' *** Fill in data set.
      Using cmdToExecute As New SqlCommand(sbSelect.ToString, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddRange(aspParams)
        Using adpToExecute As New SqlDataAdapter(cmdToExecute)
          GetDataSetSort = New clsDsLotDestination
          adpToExecute.Fill(GetDataSetSort, "LotDestination")
        End Using
      End Using

      ' *** Handle exceptions.
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
    End Try

  End Function
  ''' <summary>
  ''' Data-set form of the pattern filter: string values use LIKE, and every other value, including
  ''' Nothing, uses '='.
  ''' </summary>
  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDsLotDestination

    Try

      ' *** Define SQL SELECT command and WHERE clause.
      Dim sbSelect As New StringBuilder
      Dim alsWhere As New ArrayList
      sbSelect.Append("SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]")

      ' *** Add WHERE conditions to command, if any.
      Dim pmParam As SqlParameter
      For Each pmParam In aspParams
        If pmParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
        ' Example: "@DestfldKillDestinationID" with the Long value 3 is not a String, so it
        ' becomes "[DestfldKillDestinationID] = @DestfldKillDestinationID" even in this Like
        ' method.
        If TypeOf pmParam.Value Is String Then
          alsWhere.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pmParam.ParameterName)
        Else
          alsWhere.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pmParam.ParameterName)
        End If
      Next
      If alsWhere.Count > 0 Then sbSelect.Append(" WHERE " & String.Join(" AND ", alsWhere.ToArray()))

      ' *** Fill in data set.
      Using cmdToExecute As New SqlCommand(sbSelect.ToString, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddRange(aspParams)
        Using adpToExecute As New SqlDataAdapter(cmdToExecute)
          GetDataSetLike = New clsDsLotDestination
          adpToExecute.Fill(GetDataSetLike, "LotDestination")
        End Using
      End Using

      ' *** Handle exceptions.
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
    End Try

  End Function
  ''' <summary>
  ''' Data-set form of the sorted pattern filter; it builds the same SQL text as
  ''' GetDataTableLikeSort and differs only in the type of the returned object.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsDsLotDestination

    Try

      ' *** Define SQL SELECT command and WHERE clause.
      Dim sbSelect As New StringBuilder
      Dim alsWhere As New ArrayList
      sbSelect.Append("SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]")

      ' *** Add WHERE conditions to command, if any.
      Dim pmParam As SqlParameter
      For Each pmParam In aspParams
        If pmParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
        If TypeOf pmParam.Value Is String Then
          alsWhere.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pmParam.ParameterName)
        Else
          alsWhere.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pmParam.ParameterName)
        End If
      Next
      If alsWhere.Count > 0 Then sbSelect.Append(" WHERE " & String.Join(" AND ", alsWhere.ToArray()))
      ' Must stay after the WHERE append; moving it before would put the conditions after ORDER BY
      ' and produce invalid SQL.
      sbSelect.Append(" ORDER BY " & OrderByTerm(strOrderBy))

      ' *** Fill in data set.
      Using cmdToExecute As New SqlCommand(sbSelect.ToString, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddRange(aspParams)
        Using adpToExecute As New SqlDataAdapter(cmdToExecute)
          GetDataSetLikeSort = New clsDsLotDestination
          adpToExecute.Fill(GetDataSetLikeSort, "LotDestination")
        End Using
      End Using

      ' *** Handle exceptions.
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
    End Try

  End Function
  ''' <summary>
  ''' Data-set form of the exact two-column match; all rows that match both values are returned, and
  ''' none is an empty LotDestination table.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal lngfldLotID As Long, _
                                    ByVal lngDestfldKillDestinationID As Long) As clsDsLotDestination

    ' *** Define SQL SELECT command.
    Dim strSQL As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination] WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID"

    Try

      ' *** Fill in data set.
      Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddWithValue("@fldLotID", lngfldLotID)
        cmdToExecute.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)
        Using adpToExecute As New SqlDataAdapter(cmdToExecute)
          GetDataSet = New clsDsLotDestination
          adpToExecute.Fill(GetDataSet, "LotDestination")
        End Using
      End Using

      ' *** Handle exceptions.
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#Region " Methods - Public GetRecord "

  ''' <summary>
  ''' Builds the same two-column query as GetDataSet with Long keys and fills the set the same way;
  ''' callers that need a single row must check the row count themselves.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                   ByVal stTransaction As SqlTransaction, _
                                   ByVal lngfldLotID As Long, _
                                   ByVal lngDestfldKillDestinationID As Long) As clsDsLotDestination

    ' *** Define SQL SELECT command.
    Dim strSQL As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination] WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID"

    Try

      ' *** Fill in data set.
      Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddWithValue("@fldLotID", lngfldLotID)
        cmdToExecute.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)
        Using adpToExecute As New SqlDataAdapter(cmdToExecute)
          GetRecord = New clsDsLotDestination
          ' When no row matches, the returned set still contains the LotDestination table, but
          ' with zero rows.
          adpToExecute.Fill(GetRecord, "LotDestination")
        End Using
      End Using

      ' *** Handle exceptions.
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbLotDestination.GetRecord: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
    End Try

  End Function
  ''' <summary>
  ''' Record lookup by any columns: the same equality-only WHERE building as GetDataSet with
  ''' parameters. String values are not switched to LIKE here, so wildcards in them are compared
  ''' literally.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                   ByVal stTransaction As SqlTransaction, _
                                   ByVal ParamArray aspParams() As SqlParameter) As clsDsLotDestination

    Try

      ' *** Define SQL SELECT command and WHERE clause.
      Dim sbSelect As New StringBuilder
      Dim alsWhere As New ArrayList
      sbSelect.Append("SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]")

      ' *** Add WHERE conditions to command, if any.
      Dim pmParam As SqlParameter
      For Each pmParam In aspParams
        If pmParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
        alsWhere.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pmParam.ParameterName)
      Next
      If alsWhere.Count > 0 Then sbSelect.Append(" WHERE " & String.Join(" AND ", alsWhere.ToArray()))

      ' *** Fill in data set.
      Using cmdToExecute As New SqlCommand(sbSelect.ToString, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        ' The error text for this method names GetRecord, so a failure here can be told apart in
        ' logs from failures in the GetDataSet overloads.
        cmdToExecute.Parameters.AddRange(aspParams)
        Using adpToExecute As New SqlDataAdapter(cmdToExecute)
          GetRecord = New clsDsLotDestination
          adpToExecute.Fill(GetRecord, "LotDestination")
        End Using
      End Using

      ' *** Handle exceptions.
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' Wrapping keeps the SqlException or validation error as InnerException, so callers that
      ' need the server error number must read it from there.
      Throw New ApplicationException("clsDbLotDestination.GetRecord: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
    End Try

  End Function

#End Region

#End Region

End Class
