Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbCreditReason

#Region "GetDataTable"
  '''******************************************************************************
  ''' <summary>
  ''' Retrieves a strongly-typed DataTable with data populated from the "CreditReason" table.  See code for a list of the field coming back in the table.
  ''' </summary>
  ''' <param name="strOrderBy">Comma separated list of fields to sort the data by.</param>
  ''' <param name="intCreditReasonID"></param>
  ''' <returns>The generated strongly-typed clsRalbetoDtCreditReason containing the queried data.</returns>
  Friend Shared Function GetDataTableSort(
      ByVal strOrderBy As String _
      , ByVal intCreditReasonID As Integer _
      ) As clsRalbetoDtCreditReason

    Try
      ' Only column names, each with an optional ASC or DESC, pass. strOrderBy is pasted into the
      ' SQL text because column names cannot be sent as parameters. For example
      ' "[CreditReasonDescription] DESC, CreditReasonID" passes, but anything with a quote,
      ' semicolon, parenthesis or dash is rejected. Nothing makes IsMatch throw. Both cases end
      ' up wrapped by the catch below.
      If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)

      Dim strSQL As String =
            "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive]" +
            " FROM [CreditReason]" +
            " WHERE [CreditReasonID] = @CreditReasonID" +
            " ORDER BY " & OrderByTerm(strOrderBy)

      Using scSQL As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
        scSQL.Open()
        Using cmdSQL As SqlCommand = New SqlCommand(strSQL, scSQL)
          ' The query gets 15 seconds. A timeout raises a SqlException, which the catch below
          ' wraps.
          cmdSQL.CommandTimeout = 15
          ' AddWithValue infers the SQL type from the Integer, so @CreditReasonID is sent as an
          ' int.
          cmdSQL.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)

          Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSQL)
            Dim dtData As New clsRalbetoDtCreditReason()
            ' The rows are filled straight into the typed table, so unlike the data set overloads
            ' no table name is needed.
            daData.Fill(dtData)
            Return dtData
          End Using
        End Using
        scSQL.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged rather than wrapped, so callers still see
      ' ThreadAbortException. Every other failure is wrapped below.
      Throw

    Catch ex As Exception
      ' Any failure, including a rejected sort expression, is rethrown as ApplicationException
      ' with the original kept as InnerException. Callers only need to catch that one type.
      Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

    End Try

  End Function


#End Region 'GetDataTable

#Region "GetDataSet"
  '''******************************************************************************
  ''' <summary>
  ''' Retrieves a strongly-typed DataSet with data populated from the "CreditReason" table.  See code for a list of the field coming back in the table.
  ''' </summary>
  ''' <returns>The generated strongly-typed clsRalbetoDsCreditReason containing the queried data.</returns>
  Friend Shared Function GetDataSet() As clsRalbetoDsCreditReason

    Try
      Dim strSQL As String =
            "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive]" +
            " FROM [CreditReason]"

      Using scSQL As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
        scSQL.Open()
        Using cmdSQL As SqlCommand = New SqlCommand(strSQL, scSQL)
          cmdSQL.CommandTimeout = 15

          Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSQL)
            Dim dsData As New clsRalbetoDsCreditReason()
            ' "CreditReason" names the table inside the typed data set that receives the rows.
            ' With another name, Fill would add a separate table and leave the typed one empty.
            daData.Fill(dsData, "CreditReason")
            Return dsData
          End Using
        End Using
        scSQL.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

    End Try

  End Function

  '''******************************************************************************
  ''' <summary>
  ''' Retrieves a strongly-typed DataSet with data populated from the "CreditReason" table.  See code for a list of the field coming back in the table.
  ''' </summary>
  ''' <param name="strOrderBy">Comma separated list of fields to sort the data by.</param>
  ''' <returns>The generated strongly-typed clsRalbetoDsCreditReason containing the queried data.</returns>
  Friend Shared Function GetDataSetSort(
      ByVal strOrderBy As String _
      ) As clsRalbetoDsCreditReason

    Try
      ' Same sort expression check: the value is pasted into the SQL after ORDER BY.
      If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)

      Dim strSQL As String =
            "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive]" +
            " FROM [CreditReason]" +
            " ORDER BY " & OrderByTerm(strOrderBy)

      Using scSQL As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
        scSQL.Open()
        Using cmdSQL As SqlCommand = New SqlCommand(strSQL, scSQL)
          cmdSQL.CommandTimeout = 15

          Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSQL)
            Dim dsData As New clsRalbetoDsCreditReason()
            daData.Fill(dsData, "CreditReason")
            Return dsData
          End Using
        End Using
        scSQL.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

    End Try

  End Function

  '''******************************************************************************
  ''' <summary>
  ''' Retrieves a strongly-typed DataSet with data populated from the "CreditReason" table.  See code for a list of the field coming back in the table.
  ''' </summary>
  ''' <returns>The generated strongly-typed clsRalbetoDsCreditReason containing the queried data.</returns>
  Friend Shared Function GetDataSet(
      ParamArray ByVal aspParams As SqlParameter() _
      ) As clsRalbetoDsCreditReason

    Try
      Dim lstWhereClauses As New List(Of String)
      Dim strSQL As String

      strSQL = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive]" +
          " FROM [CreditReason]"

      ' Each parameter adds one clause in the order given; the order does not change which rows
      ' match.
      For Each spParam As SqlParameter In aspParams
        ' The name is used twice, once as the placeholder and once without its '@' as the column.
        ' Without the prefix, the generated text would compare the column with itself instead of
        ' with a parameter. So the name is rejected before any connection is opened.
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The column name is the parameter name with every leading and trailing '@' trimmed, so
        ' "@CreditReasonActive" becomes "[CreditReasonActive] = @CreditReasonActive". Each
        ' parameter name must therefore be a column of CreditReason, or the server rejects the
        ' query.
        lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next

      ' With no parameters there is no WHERE clause, and every row of CreditReason comes back.
      ' Several parameters are joined with AND, so a row must match all of them.
      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If

      Using scSQL As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
        scSQL.Open()
        Using cmdSQL As SqlCommand = New SqlCommand(strSQL, scSQL)
          cmdSQL.CommandTimeout = 15
          ' The caller's SqlParameter objects are attached to this command, so their names must
          ' match the placeholders built above. A SqlParameter can belong to only one parameter
          ' collection at a time, so callers should pass parameter objects that are not already in
          ' another command's collection.
          cmdSQL.Parameters.AddRange(aspParams)

          Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSQL)
            Dim dsData As New clsRalbetoDsCreditReason()
            daData.Fill(dsData, "CreditReason")
            Return dsData
          End Using
        End Using
        scSQL.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

    End Try

  End Function

  '''******************************************************************************
  ''' <summary>
  ''' Retrieves a strongly-typed DataSet with data populated from the "CreditReason" table.  See code for a list of the field coming back in the table.
  ''' </summary>
  ''' <param name="strOrderBy">Comma separated list of fields to sort the data by.</param>
  ''' <returns>The generated strongly-typed clsRalbetoDsCreditReason containing the queried data.</returns>
  Friend Shared Function GetDataSetSort(
      ByVal strOrderBy As String,
      ParamArray ByVal aspParams As SqlParameter() _
      ) As clsRalbetoDsCreditReason

    Try
      Dim lstWhereClauses As New List(Of String)
      Dim strSQL As String

      strSQL = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive]" +
          " FROM [CreditReason]"

      For Each spParam As SqlParameter In aspParams
        ' Parameter names are checked before the sort expression, so a bad name is reported first.
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next

      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If

      ' The sort expression is checked after the WHERE text is built but still before the
      ' connection opens, so an invalid sort expression never reaches the server.
      If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
      ' ORDER BY must follow WHERE in the statement, so it is appended last.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scSQL As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
        scSQL.Open()
        Using cmdSQL As SqlCommand = New SqlCommand(strSQL, scSQL)
          cmdSQL.CommandTimeout = 15
          cmdSQL.Parameters.AddRange(aspParams)

          Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSQL)
            Dim dsData As New clsRalbetoDsCreditReason()
            daData.Fill(dsData, "CreditReason")
            Return dsData
          End Using
        End Using
        scSQL.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

    End Try

  End Function

  '''******************************************************************************
  ''' <summary>
  ''' Retrieves a strongly-typed DataSet with data populated from the "CreditReason" table.  See code for a list of the field coming back in the table.
  ''' </summary>
  ''' <returns>The generated strongly-typed clsRalbetoDsCreditReason containing the queried data.</returns>
  Friend Shared Function GetDataSetLike(
      ParamArray ByVal aspParams As SqlParameter() _
      ) As clsRalbetoDsCreditReason

    Try
      Dim lstWhereClauses As New List(Of String)
      Dim strSQL As String

      strSQL = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive]" +
          " FROM [CreditReason]"

      For Each spParam As SqlParameter In aspParams
        ' Every parameter, whether compared with LIKE or with "=", needs the '@' prefix.
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          ' Only values whose runtime type is String are compared with LIKE. Any wildcards (% or
          ' _) must already be in the value; for example "Late%" matches descriptions that start
          ' with "Late". Every other value, DBNull included, is compared with "=".
          lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If

      Using scSQL As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
        scSQL.Open()
        Using cmdSQL As SqlCommand = New SqlCommand(strSQL, scSQL)
          cmdSQL.CommandTimeout = 15
          cmdSQL.Parameters.AddRange(aspParams)

          Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSQL)
            Dim dsData As New clsRalbetoDsCreditReason()
            daData.Fill(dsData, "CreditReason")
            Return dsData
          End Using
        End Using
        scSQL.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

    End Try

  End Function

  '''******************************************************************************
  ''' <summary>
  ''' Retrieves a strongly-typed DataSet with data populated from the "CreditReason" table.  See code for a list of the field coming back in the table.
  ''' </summary>
  ''' <param name="strOrderBy">Comma separated list of fields to sort the data by.</param>
  ''' <returns>The generated strongly-typed clsRalbetoDsCreditReason containing the queried data.</returns>
  Friend Shared Function GetDataSetLikeSort(
      ByVal strOrderBy As String,
      ParamArray ByVal aspParams As SqlParameter() _
      ) As clsRalbetoDsCreditReason

    Try
      Dim lstWhereClauses As New List(Of String)
      Dim strSQL As String

      strSQL = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive]" +
          " FROM [CreditReason]"

      For Each spParam As SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' String values use LIKE with the caller's own wildcards; other values use "=".
        If TypeOf spParam.Value Is String Then
          lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If

      ' The same check as in the other sort overloads. It runs after the LIKE and "=" clauses are
      ' built and before anything is sent to the server.
      If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
      ' Appended after the WHERE clause, as the statement requires.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using scSQL As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
        scSQL.Open()
        Using cmdSQL As SqlCommand = New SqlCommand(strSQL, scSQL)
          cmdSQL.CommandTimeout = 15
          cmdSQL.Parameters.AddRange(aspParams)

          Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSQL)
            Dim dsData As New clsRalbetoDsCreditReason()
            daData.Fill(dsData, "CreditReason")
            Return dsData
          End Using
        End Using
        scSQL.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

    End Try

  End Function


  '''******************************************************************************
  ''' <summary>
  ''' Retrieves a strongly-typed DataSet with data populated from the "CreditReason" table.  See code for a list of the field coming back in the table.
  ''' </summary>
  ''' <param name="intCreditReasonID"></param>
  ''' <returns>The generated strongly-typed clsRalbetoDsCreditReason containing the queried data.</returns>
  Friend Shared Function GetDataSet(
      ByVal intCreditReasonID As Integer _
      ) As clsRalbetoDsCreditReason

    Try
      Dim strSQL As String =
            "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive]" +
            " FROM [CreditReason]" +
            " WHERE [CreditReasonID] = @CreditReasonID"

      Using scSQL As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
        scSQL.Open()
        Using cmdSQL As SqlCommand = New SqlCommand(strSQL, scSQL)
          cmdSQL.CommandTimeout = 15
          ' The ID is sent as a parameter, not pasted into the text, so no format check is needed
          ' for it.
          cmdSQL.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)

          Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSQL)
            Dim dsData As New clsRalbetoDsCreditReason()
            daData.Fill(dsData, "CreditReason")
            Return dsData
          End Using
        End Using
        scSQL.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

    End Try

  End Function

  '''******************************************************************************
  ''' <summary>
  ''' Retrieves a strongly-typed DataSet with data populated from the "CreditReason" table.  See code for a list of the field coming back in the table.
  ''' </summary>
  ''' <param name="strOrderBy">Comma separated list of fields to sort the data by.</param>
  ''' <param name="intCreditReasonID"></param>
  ''' <returns>The generated strongly-typed clsRalbetoDsCreditReason containing the queried data.</returns>
  Friend Shared Function GetDataSetSort(
      ByVal strOrderBy As String _
      , ByVal intCreditReasonID As Integer _
      ) As clsRalbetoDsCreditReason

    Try
      ' Checked before the statement is built. A rejected value throws before any connection is
      ' opened.
      If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)

      Dim strSQL As String =
            "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive]" +
            " FROM [CreditReason]" +
            " WHERE [CreditReasonID] = @CreditReasonID" +
            " ORDER BY " & OrderByTerm(strOrderBy)

      Using scSQL As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
        scSQL.Open()
        Using cmdSQL As SqlCommand = New SqlCommand(strSQL, scSQL)
          cmdSQL.CommandTimeout = 15
          cmdSQL.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)

          Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSQL)
            Dim dsData As New clsRalbetoDsCreditReason()
            daData.Fill(dsData, "CreditReason")
            Return dsData
          End Using
        End Using
        scSQL.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataSet: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

    End Try

  End Function
#End Region 'GetDataSet


#Region "GetRecord"
  '''******************************************************************************
  ''' <summary>
  ''' Retrieves a strongly-typed DataSet with data populated from the "CreditReason" table (Returns at most one record).  See code for a list of the field coming back in the table.
  ''' </summary>
  ''' <param name="intCreditReasonID"></param>
  ''' <returns>The generated strongly-typed clsRalbetoDsCreditReason containing the single record's data.</returns>
  Friend Shared Function GetRecord(
      ByVal intCreditReasonID As Integer _
      ) As clsRalbetoDsCreditReason

    Try
      Dim strSQL As String =
            "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive]" +
            " FROM [CreditReason]" +
            " WHERE [CreditReasonID] = @CreditReasonID"

      Using scSQL As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
        scSQL.Open()
        Using cmdSQL As SqlCommand = New SqlCommand(strSQL, scSQL)
          cmdSQL.CommandTimeout = 15
          cmdSQL.Parameters.AddWithValue("@CreditReasonID", intCreditReasonID)

          Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSQL)
            Dim dsData As New clsRalbetoDsCreditReason()
            daData.Fill(dsData, "CreditReason")
            ' When no row matches, a data set is still returned, just with no rows. It is never
            ' Nothing.
            Return dsData
          End Using
        End Using
        scSQL.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCreditReason.GetRecord: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

    End Try

  End Function

  '''******************************************************************************
  ''' <summary>
  ''' Retrieves a strongly-typed DataSet with data populated from the "CreditReason" table (Returns at most one record).  See code for a list of the field coming back in the table.
  ''' </summary>
  ''' <returns>The generated strongly-typed clsRalbetoDsCreditReason containing the single record's data.</returns>
  Friend Shared Function GetRecord(
      ParamArray ByVal aspParams As SqlParameter() _
      ) As clsRalbetoDsCreditReason

    Try
      Dim lstWhereClauses As New List(Of String)
      Dim strSQL As String

      strSQL = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive]" +
          " FROM [CreditReason]"

      For Each spParam As SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next

      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If

      Using scSQL As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
        scSQL.Open()
        Using cmdSQL As SqlCommand = New SqlCommand(strSQL, scSQL)
          cmdSQL.CommandTimeout = 15
          cmdSQL.Parameters.AddRange(aspParams)

          Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSQL)
            Dim dsData As New clsRalbetoDsCreditReason()
            daData.Fill(dsData, "CreditReason")
            ' Every row matching all parameters is returned. With no parameters, that is the whole
            ' table.
            Return dsData
          End Using
        End Using
        scSQL.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCreditReason.GetRecord: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

    End Try

  End Function

  '''******************************************************************************
  ''' <summary>
  ''' Retrieves a strongly-typed DataSet with data populated from the "CreditReason" table (Returns at most one record).  See code for a list of the field coming back in the table.
  ''' </summary>
  ''' <returns>The generated strongly-typed clsRalbetoDsCreditReason containing the single record's data.</returns>
  Friend Shared Function GetRecordLike(
      ParamArray ByVal aspParams As SqlParameter() _
      ) As clsRalbetoDsCreditReason

    Try
      Dim lstWhereClauses As New List(Of String)
      Dim strSQL As String

      strSQL = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive]" +
          " FROM [CreditReason]"

      For Each spParam As SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If

      Using scSQL As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
        scSQL.Open()
        Using cmdSQL As SqlCommand = New SqlCommand(strSQL, scSQL)
          cmdSQL.CommandTimeout = 15
          cmdSQL.Parameters.AddRange(aspParams)

          Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSQL)
            Dim dsData As New clsRalbetoDsCreditReason()
            daData.Fill(dsData, "CreditReason")
            ' Every row matching all clauses is returned, since the LIKE patterns are not limited
            ' to one row.
            Return dsData
          End Using
        End Using
        scSQL.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCreditReason.GetRecord: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

    End Try

  End Function


#End Region

#Region "GetDataRow"
  '''******************************************************************************
  ''' <summary>
  ''' Retrieves a single RalbetoDrCreditReason (strongly-typed DataRow) from the first record in the "CreditReason" table.  See code for a list of the field coming back in the table.
  ''' </summary>
  ''' <param name="scConnection">Connection to use during the retrieval from the database server.</param>
  ''' <returns>The generated strongly-typed RalbetoDrCreditReason containing the queried data.  If no records are found, returns nothing.</returns>
  Friend Shared Function GetDataRow(
      ByVal scConnection As SqlConnection _
      ) As clsRalbetoDrCreditReason

    ' Stays Nothing when no row is read. Callers tell "not found" apart from a failure because
    ' failures always throw.
    Dim drData As clsRalbetoDrCreditReason = Nothing

    Try
      Dim strSQL As String =
          "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive]" +
          " FROM [CreditReason]"

      ' The caller owns scConnection, and it is neither opened nor closed here.
      ' SqlDataAdapter.Fill opens a closed connection for the call and closes it again afterwards,
      ' and it leaves an open connection open. So either state works.
      Using cmdSQL As SqlCommand = New SqlCommand(strSQL, scConnection)
        cmdSQL.CommandTimeout = 15
        Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSQL)
          Using dtData As New clsRalbetoDtCreditReason
            daData.Fill(dtData)
            If dtData.Rows.Count > 0 Then
              ' Only the first row is returned even when more rows are read. With no ORDER BY, the
              ' server decides which row comes first. The cast relies on the typed table creating
              ' clsRalbetoDrCreditReason rows; otherwise the InvalidCastException is wrapped below.
              drData = DirectCast(dtData.Rows(0), clsRalbetoDrCreditReason)
            End If
          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataRow: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

    End Try

    ' Nothing here means the table has no rows at all.
    Return drData

  End Function

  '''******************************************************************************
  ''' <summary>
  ''' Retrieves a strongly-typed RalbetoDrCreditReason (DataRow) from the first record in the "CreditReason" table.  See code for a list of the field coming back in the table.
  ''' </summary>
  ''' <param name="scConnection">Connection to use during the retrieval from the database server.</param>
  ''' <param name="aspParams">Array of parameters to use in the where clause during the retrieval from the database server.</param>
  ''' <returns>The generated strongly-typed RalbetoDrCreditReason containing the queried data.  If no records are found, returns nothing.</returns>
  Friend Shared Function GetDataRow(
      ByVal scConnection As SqlConnection _
      , ParamArray ByVal aspParams As SqlParameter()
      ) As clsRalbetoDrCreditReason

    Dim drData As clsRalbetoDrCreditReason = Nothing

    Try
      Dim lstWhereClauses As New List(Of String)
      Dim strSQL As String

      strSQL = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive]" +
          " FROM [CreditReason]"

      For Each spParam As SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Same column-from-name rule as the data set overloads: "@CreditReasonID" becomes
        ' "[CreditReasonID] = @CreditReasonID".
        lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next

      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If

      ' The command runs on the caller's connection, so it takes part in whatever state the caller
      ' has set up on that connection.
      Using cmdSQL As SqlCommand = New SqlCommand(strSQL, scConnection)
        cmdSQL.CommandTimeout = 15
        ' The caller's parameter objects join this command's collection, so the ownership rule for
        ' SqlParameter applies here too.
        cmdSQL.Parameters.AddRange(aspParams)
        Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSQL)
          Using dtData As New clsRalbetoDtCreditReason
            daData.Fill(dtData)
            If dtData.Rows.Count > 0 Then
              drData = DirectCast(dtData.Rows(0), clsRalbetoDrCreditReason)
            End If
          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataRow: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

    End Try

    ' Returned after the Try, so a failure never reaches this line; it throws instead.
    Return drData

  End Function

  '''******************************************************************************
  ''' <summary>
  ''' Retrieves a strongly-typed RalbetoDrCreditReason (DataRow) from the first record in the "CreditReason" table.  See code for a list of the field coming back in the table.
  ''' </summary>
  ''' <param name="scConnection">Connection to use during the retrieval from the database server.</param>
  ''' <param name="aspParams">Array of parameters to use in the where clause during the retrieval from the database server.</param>
  ''' <returns>The generated strongly-typed RalbetoDrCreditReason containing the queried data.  If no records are found, returns nothing.</returns>
  Friend Shared Function GetDataRowLike(
      ByVal scConnection As SqlConnection _
      , ParamArray ByVal aspParams As SqlParameter()
      ) As clsRalbetoDrCreditReason

    ' Stays Nothing when no row matches the patterns.
    Dim drData As clsRalbetoDrCreditReason = Nothing

    Try
      Dim lstWhereClauses As New List(Of String)
      Dim strSQL As String

      strSQL = "SELECT [CreditReasonID], [CreditReasonDescription], [CreditReasonActive]" +
          " FROM [CreditReason]"

      For Each spParam As SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          ' String values use LIKE, so a pattern such as "Late%" can match several rows. Only the
          ' first one read is kept below.
          lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next

      If lstWhereClauses.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
      End If

      ' Runs on the caller's connection; nothing here closes or disposes it.
      Using cmdSQL As SqlCommand = New SqlCommand(strSQL, scConnection)
        cmdSQL.CommandTimeout = 15
        ' The parameters are added after the command text is complete, so every placeholder in the
        ' WHERE clause has a matching parameter.
        cmdSQL.Parameters.AddRange(aspParams)
        Using daData As SqlDataAdapter = New SqlDataAdapter(cmdSQL)
          Using dtData As New clsRalbetoDtCreditReason
            daData.Fill(dtData)
            If dtData.Rows.Count > 0 Then
              drData = DirectCast(dtData.Rows(0), clsRalbetoDrCreditReason)
            End If
          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataRow: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)

    End Try

    ' Nothing here means no row matched; failures have already thrown above.
    Return drData

  End Function


#End Region 'GetDataRow

End Class 'clsRalbetoDbCreditReason
