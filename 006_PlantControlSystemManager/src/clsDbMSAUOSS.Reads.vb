' Reads the MSAUOSS table, with its columns fldMSAUOSS and fldMSAOSSC, from the database named by
' modGlobals.Connection.PcsConnectionString, and returns the result as a single row, a typed table
' or a typed data set. Each read method builds a SELECT text and may add a WHERE clause made from
' the names of caller-supplied SqlParameter objects. It may also add an ORDER BY clause, which
' must first pass CheckedOrderByMSAUOSS. It then opens its own connection, fills a new result
' object through a SqlDataAdapter and closes the connection. No state is kept between calls, so
' the methods can be called in any order. Any failure reaches the caller as an
' ApplicationException that wraps the original error, except a thread abort, which is rethrown
' unchanged.
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbMSAUOSS


#Region "GET methods"
  ''' <summary>
  ''' Gets a database row into an clsDrMSAUOSS object
  ''' </summary>
  Friend Shared Overloads Function GetDataRow(ByVal intfldMSAUOSS As Integer) As clsDrMSAUOSS

    ' Starts as Nothing and is only replaced when the query returns a row, so callers must test
    ' for Nothing to detect a missing key.
    Dim objDrMSAUOSS As clsDrMSAUOSS = Nothing
    Try

      ' The key value is sent as the parameter @fldMSAUOSS rather than pasted into the text, so
      ' its value never changes the shape of the statement.
      Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS] WHERE [fldMSAUOSS] = @fldMSAUOSS"

      ' Each call opens and disposes its own connection, so no connection or transaction is shared
      ' between this method and the other reads.
      Using objSCN As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

        objSCN.Open()

        Using objSCM As New SqlClient.SqlCommand(strSQL, objSCN)
          ' The timeout is in seconds. A query that runs longer raises a SqlException, which the
          ' Catch below wraps in an ApplicationException.
          objSCM.CommandTimeout = 30

          objSCM.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)

          Using objSDA As New SqlClient.SqlDataAdapter(objSCM)
            Using objDtMSAUOSS As New clsDtMSAUOSS

              ' The typed table only lives inside this Using block. The method keeps just the row
              ' taken from it below.
              objSDA.Fill(objDtMSAUOSS)
              ' Only the first row is kept. If several rows carry the same fldMSAUOSS value, the
              ' rest are ignored, and an empty result leaves the return value as Nothing.
              If objDtMSAUOSS.Rows.Count > 0 Then
                objDrMSAUOSS = objDtMSAUOSS.Rows(0)
              End If
            End Using
          End Using
        End Using
        ' Closing here is redundant with the enclosing Using, which also closes the connection
        ' when an exception leaves the block.
        objSCN.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      ' A bare Throw keeps the original stack trace, and the abort skips the wrapping below, so
      ' callers still see a ThreadAbortException.
      Throw  ' Do not log thread abort error.
    Catch exp As Exception
      ' The method name and table are added to the message, and the original exception is kept as
      ' InnerException for diagnosis.
      Throw New ApplicationException("clsDbMSAUOSS.GetDataRow: Error retrieving data from table ""MSAUOSS"": " _
                                     & exp.Message, exp)
    End Try

    Return objDrMSAUOSS

  End Function

  ''' <summary>
  ''' Gets all rows from the database table into an clsDtMSAUOSS object
  ''' </summary>
  Friend Shared Function GetDataTable() As clsDtMSAUOSS

    ' Assigned only inside the Try. Every failure path throws from a Catch, so the Return below is
    ' reached only after a successful Fill.
    Dim objDtMSAUOSS As clsDtMSAUOSS
    Try

      ' With no WHERE clause every row is read. An empty table yields an empty clsDtMSAUOSS, not
      ' Nothing.
      Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"

      Using objSCN As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

        objSCN.Open()

        Using objSCM As New SqlClient.SqlCommand(strSQL, objSCN)
          objSCM.CommandTimeout = 30

          Using objSDA As New SqlClient.SqlDataAdapter(objSCM)
            objDtMSAUOSS = New clsDtMSAUOSS
            ' Fill opens nothing here because the connection is already open, and it leaves the
            ' connection open for the explicit Close below.
            objSDA.Fill(objDtMSAUOSS)
          End Using
        End Using
        objSCN.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw  ' Do not log thread abort error.
    Catch exp As Exception
      Throw New ApplicationException("clsDbMSAUOSS.GetDataTable: Error retrieving data from table ""MSAUOSS"": " _
                                     & exp.Message, exp)
    End Try

    Return objDtMSAUOSS

  End Function

  ''' <summary>
  ''' Gets all rows from the database table into an clsDtMSAUOSS object
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtMSAUOSS

    Dim objDtMSAUOSS As clsDtMSAUOSS
    Try

      ' strOrderBy is concatenated into the SQL text, so it must pass CheckedOrderByMSAUOSS first.
      ' A rejected value throws before the connection opens, and the Catch below wraps that error
      ' like any database error.
      Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS] ORDER BY " & CheckedOrderByMSAUOSS(strOrderBy)

      Using objSCN As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

        objSCN.Open()

        Using objSCM As New SqlClient.SqlCommand(strSQL, objSCN)
          objSCM.CommandTimeout = 30

          Using objSDA As New SqlClient.SqlDataAdapter(objSCM)
            objDtMSAUOSS = New clsDtMSAUOSS
            objSDA.Fill(objDtMSAUOSS)
          End Using
        End Using
        objSCN.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw  ' Do not log thread abort error.
    Catch exp As Exception
      Throw New ApplicationException("clsDbMSAUOSS.GetDataTable: Error retrieving data from table ""MSAUOSS"": " _
                                     & exp.Message, exp)
    End Try

    Return objDtMSAUOSS

  End Function

  ''' <summary>
  ''' Gets all rows from the database table, restricted by the specified WHERE clause. The WHERE
  ''' clause parameter names must start with '@'. Usage example:
  ''' Dim objDtMSAUOSS As clsDtMSAUOSS = GetDataTable(New SqlClient.SqlParameter("@ParameterName", Value))
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                      As clsDtMSAUOSS
    Dim objDtMSAUOSS As clsDtMSAUOSS
    Try

      Dim strSQL As String
      Dim aspParam As SqlClient.SqlParameter
      ' Collects one condition per parameter. The conditions are joined with AND, so a row must
      ' satisfy all of them.
      Dim lstWhere As New List(Of String)

      strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"

      ' An empty ParamArray skips this loop, leaves lstWhere empty and so returns the whole table.
      For Each aspParam In aspParams
        ' The leading '@' is required because the parameter name is used both as the placeholder
        ' and, once stripped, as the column name. A name without it throws before any SQL is sent.
        If Not aspParam.ParameterName.StartsWith("@") Then _
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                         & aspParam.ParameterName)
        ' The column name comes from the parameter name. For example, "@fldMSAOSSC" becomes
        ' "[fldMSAOSSC] = @fldMSAOSSC". Trim removes '@' from both ends, and a name that is not a
        ' real column fails at the server.
        lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " _
                    & aspParam.ParameterName)
      Next
      ' Two parameters, "@fldMSAUOSS" and "@fldMSAOSSC", give " WHERE [fldMSAUOSS] = @fldMSAUOSS
      ' AND [fldMSAOSSC] = @fldMSAOSSC".
      If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      Using objSCN As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        objSCN.Open()
        Using objSCM As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, objSCN)
          objSCM.CommandTimeout = 30
          ' The caller's own parameter objects are attached to the command, so each placeholder
          ' written into the WHERE text resolves to that parameter's value.
          objSCM.Parameters.AddRange(aspParams)
          Using objSDA As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(objSCM)
            objDtMSAUOSS = New clsDtMSAUOSS
            objSDA.Fill(objDtMSAUOSS)
          End Using
        End Using
        objSCN.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw  ' Do not log thread abort error.
    Catch exp As Exception
      Throw New ApplicationException("clsDbMSAUOSS.GetDataTable: Error retrieving data from table ""MSAUOSS"": " _
                                     & exp.Message, exp)
    End Try

    Return objDtMSAUOSS

  End Function

  ''' <summary>
  ''' Gets all rows from the database table, restricted by the specified WHERE clause, 
  ''' sorted by strOrderBy. The WHERE clause parameter names
  ''' must start with '@'. Usage example:
  ''' Dim objDtMSAUOSS As clsDtMSAUOSS = GetDataTableSort("[FieldName]", 
  ''' New SqlClient.SqlParameter("@ParameterName", Value)).
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                      As clsDtMSAUOSS
    Dim objDtMSAUOSS As clsDtMSAUOSS
    Try

      Dim strSQL As String
      Dim aspParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"

      ' Builds the same AND-joined equality filter as the unsorted overload, so both overloads
      ' return the same rows for the same parameters.
      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then _
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                         & aspParam.ParameterName)
        lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " _
                    & aspParam.ParameterName)
      Next
      If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      ' ORDER BY is appended only after the optional WHERE clause, because SQL requires that
      ' order. It is validated by CheckedOrderByMSAUOSS before it is concatenated.
      strSQL &= " ORDER BY " & CheckedOrderByMSAUOSS(strOrderBy)

      Using objSCN As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        objSCN.Open()
        Using objSCM As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, objSCN)
          objSCM.CommandTimeout = 30
          ' Parameters are added after the full text is built. The command only binds them when
          ' Fill runs the query.
          objSCM.Parameters.AddRange(aspParams)
          Using objSDA As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(objSCM)
            objDtMSAUOSS = New clsDtMSAUOSS
            objSDA.Fill(objDtMSAUOSS)
          End Using
        End Using
        objSCN.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw  ' Do not log thread abort error.
    Catch exp As Exception
      Throw New ApplicationException("clsDbMSAUOSS.GetDataTable: Error retrieving data from table ""MSAUOSS"": " _
                                     & exp.Message, exp)
    End Try

    Return objDtMSAUOSS

  End Function


  ''' <summary>
  ''' Gets all rows from the database table, restricted by the specified WHERE clause LIKE operator. The WHERE
  ''' clause parameter names must start with '@'. Usage example:
  ''' Dim objDtMSAUOSS As clsDtMSAUOSS = GetDataTableLike(New SqlClient.SqlParameter("@ParameterName", Value))
  ''' </summary>
  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                      As clsDtMSAUOSS
    Dim objDtMSAUOSS As clsDtMSAUOSS
    Try

      Dim strSQL As String
      Dim aspParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then _
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                         & aspParam.ParameterName)
        ' String values are compared with LIKE, so the caller supplies any wildcards in the value
        ' itself. For example, "AB%" matches every value beginning with AB, while a string with no
        ' pattern characters matches only itself.
        If TypeOf aspParam.Value Is String Then
          lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " _
                    & aspParam.ParameterName)
        Else
          ' Values that are not strings, such as an Integer key, keep plain equality, because LIKE
          ' is meant for text patterns.
          lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " _
                    & aspParam.ParameterName)
        End If
        
      Next
      ' Mixed parameters combine. A string "@fldMSAOSSC" and an integer "@fldMSAUOSS" give
      ' "[fldMSAOSSC] LIKE @fldMSAOSSC AND [fldMSAUOSS] = @fldMSAUOSS".
      If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      Using objSCN As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        objSCN.Open()
        Using objSCM As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, objSCN)
          objSCM.CommandTimeout = 30
          objSCM.Parameters.AddRange(aspParams)
          Using objSDA As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(objSCM)
            objDtMSAUOSS = New clsDtMSAUOSS
            objSDA.Fill(objDtMSAUOSS)
          End Using
        End Using
        objSCN.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw  ' Do not log thread abort error.
    Catch exp As Exception
      Throw New ApplicationException("clsDbMSAUOSS.GetDataTable: Error retrieving data from table ""MSAUOSS"": " _
                                     & exp.Message, exp)
    End Try

    Return objDtMSAUOSS

  End Function

  ''' <summary>
  ''' Gets all rows from the database table, restricted by the specified WHERE clause LIKE operator, sorted by strOrderBy. The WHERE
  ''' clause parameter names must start with '@'. Usage example:
  ''' Dim objDtMSAUOSS As clsDtMSAUOSS = GetDataTableLikeSort(strOrderBy, New SqlClient.SqlParameter("@ParameterName", Value))
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                      As clsDtMSAUOSS
    Dim objDtMSAUOSS As clsDtMSAUOSS
    Try

      Dim strSQL As String
      Dim aspParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then _
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                         & aspParam.ParameterName)
        ' Applies the same string-versus-other rule as GetDataTableLike, so LIKE is used only when
        ' the parameter's Value is a String at the time of the call.
        If TypeOf aspParam.Value Is String Then
          lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " _
                      & aspParam.ParameterName)
        Else
          lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " _
                      & aspParam.ParameterName)
        End If

      Next
      If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      ' Sorting is appended after the LIKE filter, and the same order-by check as the other sorted
      ' reads rejects anything but column names with ASC or DESC.
      strSQL &= " ORDER BY " & CheckedOrderByMSAUOSS(strOrderBy)

      Using objSCN As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        objSCN.Open()
        Using objSCM As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, objSCN)
          objSCM.CommandTimeout = 30
          objSCM.Parameters.AddRange(aspParams)
          Using objSDA As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(objSCM)
            objDtMSAUOSS = New clsDtMSAUOSS
            objSDA.Fill(objDtMSAUOSS)
          End Using
        End Using
        objSCN.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw  ' Do not log thread abort error.
    Catch exp As Exception
      Throw New ApplicationException("clsDbMSAUOSS.GetDataTable: Error retrieving data from table ""MSAUOSS"": " _
                                     & exp.Message, exp)
    End Try

    Return objDtMSAUOSS

  End Function

  ''' <summary>
  ''' Gets a single row from the database into a clsDtMSAUOSS object, using the primary
  ''' key field as the search criteria.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal intfldMSAUOSS As Integer) As clsDtMSAUOSS

    Dim objDtMSAUOSS As clsDtMSAUOSS
    Try

      ' Uses the same keyed query as GetDataRow but returns the whole typed table. A missing key
      ' therefore gives a table with zero rows instead of Nothing.
      Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS] WHERE [fldMSAUOSS] = @fldMSAUOSS"

      Using objSCN As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

        objSCN.Open()

        Using objSCM As New SqlClient.SqlCommand(strSQL, objSCN)
          objSCM.CommandTimeout = 30

          objSCM.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)

          Using objSDA As New SqlClient.SqlDataAdapter(objSCM)
            objDtMSAUOSS = New clsDtMSAUOSS
            objSDA.Fill(objDtMSAUOSS)
          End Using
        End Using
        objSCN.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw  ' Do not log thread abort error.
    Catch exp As Exception
      Throw New ApplicationException("clsDbMSAUOSS.GetDataTable: Error retrieving data from table ""MSAUOSS"": " _
                                     & exp.Message, exp)
    End Try

    Return objDtMSAUOSS

  End Function

  ''' <summary>
  ''' Gets a single row from the database into a clsDtMSAUOSS object, using the primary
  ''' key field as the search criteria. Sorted by strOrderBy
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intfldMSAUOSS As Integer) As clsDtMSAUOSS

    Dim objDtMSAUOSS As clsDtMSAUOSS
    Try

      ' The ORDER BY follows the fixed key filter. It only changes the result when several rows
      ' share the key value.
      Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS] WHERE [fldMSAUOSS] = @fldMSAUOSS" _
                              & " ORDER BY " & CheckedOrderByMSAUOSS(strOrderBy)

      Using objSCN As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

        objSCN.Open()

        Using objSCM As New SqlClient.SqlCommand(strSQL, objSCN)
          objSCM.CommandTimeout = 30

          ' Adds the key as a typed parameter. The order-by text in the statement is the only part
          ' built from a caller string.
          objSCM.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)

          Using objSDA As New SqlClient.SqlDataAdapter(objSCM)
            objDtMSAUOSS = New clsDtMSAUOSS
            objSDA.Fill(objDtMSAUOSS)
          End Using
        End Using
        objSCN.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw  ' Do not log thread abort error.
    Catch exp As Exception
      Throw New ApplicationException("clsDbMSAUOSS.GetDataTable: Error retrieving data from table ""MSAUOSS"": " _
                                     & exp.Message, exp)
    End Try

    Return objDtMSAUOSS

  End Function


  ''' <summary>
  ''' Gets all rows from the database table into a DataSet
  ''' </summary>
  Friend Shared Function GetDataSet() As clsDsMSAUOSS

    Dim objDSMSAUOSS As clsDsMSAUOSS
    Try

      ' Identical to GetDataTable's query. Only the container differs, so callers that need a
      ' DataSet get one without a second query.
      Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"

      Using objSCN As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

        objSCN.Open()

        Using objSCM As New SqlClient.SqlCommand(strSQL, objSCN)
          objSCM.CommandTimeout = 30

          Using objSDA As New SqlClient.SqlDataAdapter(objSCM)
            objDSMSAUOSS = New clsDsMSAUOSS
            ' Filling with the table name "MSAUOSS" puts the rows into the set's table of that
            ' name. Fill creates that table if the data set does not already contain it.
            objSDA.Fill(objDSMSAUOSS, "MSAUOSS")
          End Using
        End Using
        objSCN.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw  ' Do not log thread abort error.
    Catch exp As Exception
      Throw New ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " _
                                     & exp.Message, exp)
    End Try

    Return objDSMSAUOSS

  End Function

  ''' <summary>
  ''' Gets all rows from the database table into a DataSet, sorted by strOrderBy. It's advisable
  ''' to use this overload for setting data source of UltraWinGrid controls to ensure proper sorting
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsMSAUOSS

    Dim objDSMSAUOSS As clsDsMSAUOSS
    Try

      ' The order-by text is checked before the connection opens. An invalid sort order therefore
      ' fails without touching the database, and it is still wrapped by the Catch below.
      Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS] ORDER BY " & CheckedOrderByMSAUOSS(strOrderBy)

      Using objSCN As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

        objSCN.Open()

        Using objSCM As New SqlClient.SqlCommand(strSQL, objSCN)
          objSCM.CommandTimeout = 30

          Using objSDA As New SqlClient.SqlDataAdapter(objSCM)
            objDSMSAUOSS = New clsDsMSAUOSS
            ' Rows arrive in ORDER BY order inside the data set's MSAUOSS table, so a bound
            ' control that keeps row order shows them already sorted.
            objSDA.Fill(objDSMSAUOSS, "MSAUOSS")
          End Using
        End Using
        objSCN.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw  ' Do not log thread abort error.
    Catch exp As Exception
      Throw New ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " _
                                     & exp.Message, exp)
    End Try

    Return objDSMSAUOSS

  End Function

  ''' <summary>
  ''' Gets rows from the database into a DataSet, based on a WHERE clause
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAUOSS

    Dim objDSMSAUOSS As clsDsMSAUOSS
    Try

      Dim strSQL As String
      Dim aspParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"

      ' Uses the same '@'-checked, AND-joined equality filter as the matching GetDataTable
      ' overload, but the result goes into a data set.
      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then _
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                         & aspParam.ParameterName)
        lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " _
                    & aspParam.ParameterName)
      Next
      ' With no parameters no WHERE is added, and every row of the table is loaded into the data
      ' set.
      If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      Using objSCN As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        objSCN.Open()
        Using objSCM As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, objSCN)
          objSCM.CommandTimeout = 30
          ' The WHERE text only names the parameters. Their values reach the server through this
          ' collection.
          objSCM.Parameters.AddRange(aspParams)
          Using objSDA As New SqlClient.SqlDataAdapter(objSCM)
            objDSMSAUOSS = New clsDsMSAUOSS
            objSDA.Fill(objDSMSAUOSS, "MSAUOSS")
          End Using
        End Using
        objSCN.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw  ' Do not log thread abort error.
    Catch exp As Exception
      Throw New ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " _
                                     & exp.Message, exp)
    End Try

    Return objDSMSAUOSS

  End Function

  ''' <summary>
  ''' Gets rows from the database into a DataSet, based on a WHERE clause
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAUOSS

    Dim objDSMSAUOSS As clsDsMSAUOSS
    Try

      Dim strSQL As String
      Dim aspParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then _
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                         & aspParam.ParameterName)
        lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " _
                    & aspParam.ParameterName)
      Next
      If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      ' Added after the WHERE clause so the statement stays valid whether or not any filter
      ' parameters were given.
      strSQL &= " ORDER BY " & CheckedOrderByMSAUOSS(strOrderBy)

      Using objSCN As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        objSCN.Open()
        Using objSCM As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, objSCN)
          objSCM.CommandTimeout = 30
          objSCM.Parameters.AddRange(aspParams)
          Using objSDA As New SqlClient.SqlDataAdapter(objSCM)
            objDSMSAUOSS = New clsDsMSAUOSS
            objSDA.Fill(objDSMSAUOSS, "MSAUOSS")
          End Using
        End Using
        objSCN.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw  ' Do not log thread abort error.
    Catch exp As Exception
      Throw New ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " _
                                     & exp.Message, exp)
    End Try

    Return objDSMSAUOSS

  End Function

  ''' <summary>
  ''' Gets rows from the database into a DataSet, based on a WHERE clause
  ''' </summary>
  Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAUOSS

    Dim objDSMSAUOSS As clsDsMSAUOSS
    Try

      Dim strSQL As String
      Dim aspParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then _
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                         & aspParam.ParameterName)
        ' String values become LIKE patterns and every other value stays an equality test,
        ' matching GetDataTableLike.
        If TypeOf aspParam.Value Is String Then
          lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " _
                    & aspParam.ParameterName)
        Else
          lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " _
                    & aspParam.ParameterName)
        End If

      Next
      ' An empty parameter list leaves the query unfiltered, so this returns the whole table just
      ' as GetDataSet does.
      If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

      Using objSCN As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        objSCN.Open()
        Using objSCM As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, objSCN)
          objSCM.CommandTimeout = 30
          ' Binding happens here, after the text is final, so a placeholder in the WHERE text with
          ' no matching parameter would fail at Fill.
          objSCM.Parameters.AddRange(aspParams)
          Using objSDA As New SqlClient.SqlDataAdapter(objSCM)
            objDSMSAUOSS = New clsDsMSAUOSS
            objSDA.Fill(objDSMSAUOSS, "MSAUOSS")
          End Using
        End Using
        objSCN.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw  ' Do not log thread abort error.
    Catch exp As Exception
      Throw New ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " _
                                     & exp.Message, exp)
    End Try

    Return objDSMSAUOSS

  End Function

  ''' <summary>
  ''' Gets rows from the database into a DataSet, based on a WHERE clause
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAUOSS

    Dim objDSMSAUOSS As clsDsMSAUOSS
    Try

      Dim strSQL As String
      Dim aspParam As SqlClient.SqlParameter
      Dim lstWhere As New List(Of String)

      strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then _
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                         & aspParam.ParameterName)
        ' Same split as the other Like methods. A String value gives LIKE, and anything else gives
        ' "=".
        If TypeOf aspParam.Value Is String Then
          lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " _
                      & aspParam.ParameterName)
        Else
          lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " _
                      & aspParam.ParameterName)
        End If

      Next
      If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      ' Sorting uses the same checked order-by text as every other sorted read. A bad value aborts
      ' the call before the query runs.
      strSQL &= " ORDER BY " & CheckedOrderByMSAUOSS(strOrderBy)

      Using objSCN As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
        objSCN.Open()
        Using objSCM As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, objSCN)
          objSCM.CommandTimeout = 30
          objSCM.Parameters.AddRange(aspParams)
          Using objSDA As New SqlClient.SqlDataAdapter(objSCM)
            objDSMSAUOSS = New clsDsMSAUOSS
            ' The filtered and sorted rows are placed in the data set's MSAUOSS table, which the
            ' caller receives as a new clsDsMSAUOSS.
            objSDA.Fill(objDSMSAUOSS, "MSAUOSS")
          End Using
        End Using
        objSCN.Close()
      End Using

    Catch exp As System.Threading.ThreadAbortException
      Throw  ' Do not log thread abort error.
    Catch exp As Exception
      Throw New ApplicationException("clsDbMSAUOSS.GetDataSet: Error retrieving data from table ""MSAUOSS"": " _
                                     & exp.Message, exp)
    End Try

    Return objDSMSAUOSS

  End Function

#End Region

  ''' <summary>
  ''' Accepts an ORDER BY list of column names only, each optionally qualified and
  ''' followed by ASC or DESC.
  ''' </summary>
  Private Shared Function CheckedOrderByMSAUOSS(ByVal strOrderBy As String) As String

    ' One name is either a bracketed name containing no brackets, such as [fldMSAOSSC], or a plain
    ' identifier that starts with a letter or underscore.
    Const strName As String = "(\[[^\[\]]+\]|[A-Za-z_][A-Za-z0-9_]*)"
    Dim strTerm As String

    ' Each comma-separated term is checked on its own. An empty string, or a list with a trailing
    ' comma, produces an empty term that fails the pattern and throws.
    For Each strTerm In Split(strOrderBy, ",")
      ' A term must be a name, an optional dot and second name, and an optional ASC or DESC, in
      ' any case. For example, "fldMSAOSSC desc, t.[fldMSAUOSS]" passes, while a term holding a
      ' semicolon, a quote or a function call fails and throws with the whole list in the message.
      If Not Regex.IsMatch(strTerm, "^\s*" & strName & "(\s*\.\s*" & strName & ")?(\s+(ASC|DESC))?\s*$", _
                           RegexOptions.IgnoreCase) Then _
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
    Next

    ' The list is returned unchanged, so the caller's spacing, casing and qualification appear
    ' exactly as given in the ORDER BY clause.
    Return strOrderBy

  End Function

End Class
