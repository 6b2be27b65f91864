Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsRalbetoDbPaymentType

#Region "Methods - Private - Sort Validation"

  ''' <summary>
  ''' Checks that a sort expression only holds column names, optionally followed by ASC or DESC.
  ''' </summary>
  ''' <param name="strOrderBy">The sort expression, for example: [PaymentTypeID]</param>
  ''' <returns>The unchanged sort expression.</returns>
  Private Shared Function CheckPaymentTypeOrderBy(ByVal strOrderBy As String) As String
    ' Each item is one column: a bracketed name with no "]" inside it, or a run of letters, digits
    ' and underscores. Dots may qualify it, and ASC or DESC may follow it. "[PaymentName] DESC,
    ' PaymentTypeID" matches. "PaymentName; SELECT 1" and "LEN(PaymentName)" do not, because
    ' semicolons, parentheses and quotes fit no item.
    Const strItem As String = "(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?"
    ' The ^ and $ anchors make the whole string match, not just a valid start of it. IgnoreCase
    ' lets asc and desc be written in any case. A null or empty expression skips the match and
    ' leaves the rows unsorted.
    If Not String.IsNullOrEmpty(strOrderBy) AndAlso _
       Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*" & strItem & "(\s*,\s*" & strItem & ")*\s*$", _
                                                 Text.RegularExpressions.RegexOptions.IgnoreCase) Then
      ' Every caller runs this check inside its own Try. This exception therefore reaches the
      ' caller as the InnerException of that method's wrapped ApplicationException.
      Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
    End If
    Return OrderByTerm(strOrderBy)
  End Function

#End Region

#Region "Methods - Public - GetDataTable"

  ''' <summary>
  ''' A method to get data for table "PaymentType".
  ''' </summary>
  ''' <param name="scConnection">An initialised SqlClient.SqlConnection object (required).</param>
  ''' <param name="aspParams">A variable length array of SqlClient.SqlParameter objects (optional). Each parameter must begin with an "@", and relate to a column, for example [PaymentTypeID]. If there is more than one parameter, then the AND operator is used between each parameter.</param>
  ''' <returns>A filled typed datatable clsRalbetoDtPaymentType.</returns>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPaymentType

    ' Exact match on every given column, joined with AND. With no parameters, the whole table
    ' comes back in no guaranteed order.
    Try
      Dim strCommand As String
      Dim astrParamStings As New List(Of String)

      strCommand = "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentName] " & _
                   "FROM [PaymentType]"

      For Each spParam As SqlParameter In aspParams
        ' The leading "@" is required because one name serves twice. Trimmed, it becomes the
        ' column; as is, it is the placeholder. "@PaymentName" gives "[PaymentName] =
        ' @PaymentName", so every parameter name must match a column of PaymentType.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New _
         ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        astrParamStings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' With no parameters there is no WHERE and every row comes back. Two parameters give "WHERE
      ' [PaymentTypeID] = @PaymentTypeID AND [PaymentName] = @PaymentName".
      If astrParamStings.Count > 0 Then strCommand &= " WHERE " & Join(astrParamStings.ToArray, " AND ")

      Using scCommand As New SqlCommand(strCommand, scConnection)
        ' CommandTimeout is in seconds. A query running past 15 seconds fails with a SqlException,
        ' which the catch below wraps.
        scCommand.CommandTimeout = 15
        ' The SQL text only names the placeholders; their values come from these objects. An
        ' SqlParameter already held by another command's collection makes AddRange throw, and that
        ' surfaces as the wrapped ApplicationException below.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dtResults As New clsRalbetoDtPaymentType


          ' Fill opens the connection if it is closed and closes it again afterwards; an already
          ' open connection is left open. When no row matches, the table comes back empty rather
          ' than raising an exception.
          sdaAdapter.Fill(dtResults)
          Return dtResults
        End Using
      End Using
    Catch exc As Threading.ThreadAbortException
      ' ThreadAbortException is re-raised unwrapped so that an aborting thread sees it and not an
      ' ApplicationException.
      Throw
    Catch exc As Exception
      ' Every other failure, including the "@" check above, becomes an ApplicationException. The
      ' original exception is its InnerException, and its message is appended.
      Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table ""PaymentType"": " & _
                                      exc.Message, exc)
    End Try

  End Function

#End Region

#Region "Methods - Public - GetDataTableSort"

  ''' <summary>
  ''' A method to get data for table "PaymentType".
  ''' </summary>
  ''' <param name="strOrderBy">The column to sort the data by, for example: [PaymentTypeID]</param>
  ''' <param name="scConnection">An initialised SqlClient.SqlConnection object (required).</param>
  ''' <param name="aspParams">A variable length array of SqlClient.SqlParameter objects (optional). Each parameter must begin with an "@", and relate to a column, for example [PaymentTypeID]. If there is more than one parameter, then the AND operator is used between each parameter.</param>
  ''' <returns>A filled typed datatable clsRalbetoDtPaymentType.</returns>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPaymentType

    ' Same exact-match filter as GetDataTable, then sorted by the checked expression.
    Try
      Dim strCommand As String
      Dim astrParamStings As New List(Of String)

      strCommand = "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentName] " & _
                   "FROM [PaymentType]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New _
         ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        astrParamStings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If astrParamStings.Count > 0 Then strCommand &= " WHERE " & Join(astrParamStings.ToArray, " AND ")
      ' ORDER BY has to follow WHERE, so the sort is appended last. The check runs before the
      ' command is built, so a rejected expression never reaches the server.
      strCommand &= " ORDER BY " & CheckPaymentTypeOrderBy(strOrderBy)

      Using scCommand As New SqlCommand(strCommand, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dtResults As New clsRalbetoDtPaymentType


          sdaAdapter.Fill(dtResults)
          Return dtResults
        End Using
      End Using
    Catch exc As Threading.ThreadAbortException
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table ""PaymentType"": " & _
                                      exc.Message, exc)
    End Try

  End Function

#End Region

#Region "Methods - Public - GetDataTableLike"

  ''' <summary>
  ''' A method to get data for table "PaymentType".
  ''' </summary>
  ''' <param name="scConnection">An initialised SqlClient.SqlConnection object (required).</param>
  ''' <param name="aspParams">A variable length array of SqlClient.SqlParameter objects (optional). Each parameter must begin with an "@", and relate to a column, for example [PaymentTypeID]. If there is more than one parameter, then the AND operator is used between each parameter.</param>
  ''' <returns>A filled typed datatable clsRalbetoDtPaymentType.</returns>
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPaymentType

    ' Like GetDataTable, except that String values are compared with LIKE instead of "=".
    Try
      Dim strCommand As String
      Dim astrParamStings As New List(Of String)

      strCommand = "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentName] " & _
                   "FROM [PaymentType]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New _
         ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The choice follows the runtime type of Value, not SqlDbType. A String value becomes a
        ' LIKE test, so "%Card%" matches any name containing Card, and %, _ and [ ] in the value
        ' act as wildcards. An Integer given for PaymentTypeID still gets "=".
        If TypeOf spParam.Value Is String Then
          astrParamStings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          astrParamStings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If astrParamStings.Count > 0 Then strCommand &= " WHERE " & Join(astrParamStings.ToArray, " AND ")

      Using scCommand As New SqlCommand(strCommand, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dtResults As New clsRalbetoDtPaymentType


          sdaAdapter.Fill(dtResults)
          Return dtResults
        End Using
      End Using
    Catch exc As Threading.ThreadAbortException
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table ""PaymentType"": " & _
                                      exc.Message, exc)
    End Try

  End Function

#End Region

#Region "Methods - Public - GetDataTableLikeSort"

  ''' <summary>
  ''' A method to get data for table "PaymentType".
  ''' </summary>
  ''' <param name="strOrderBy">The column to sort the data by, for example: [PaymentTypeID]</param>
  ''' <param name="scConnection">An initialised SqlClient.SqlConnection object (required).</param>
  ''' <param name="aspParams">A variable length array of SqlClient.SqlParameter objects (optional). Each parameter must begin with an "@", and relate to a column, for example [PaymentTypeID]. If there is more than one parameter, then the AND operator is used between each parameter.</param>
  ''' <returns>A filled typed datatable clsRalbetoDtPaymentType.</returns>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPaymentType

    ' LIKE filter of GetDataTableLike plus the checked sort.
    Try
      Dim strCommand As String
      Dim astrParamStings As New List(Of String)

      strCommand = "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentName] " & _
                   "FROM [PaymentType]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New _
         ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' String values use LIKE and all others use "=", as in GetDataTableLike.
        If TypeOf spParam.Value Is String Then
          astrParamStings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          astrParamStings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If astrParamStings.Count > 0 Then strCommand &= " WHERE " & Join(astrParamStings.ToArray, " AND ")
      strCommand &= " ORDER BY " & CheckPaymentTypeOrderBy(strOrderBy)

      Using scCommand As New SqlCommand(strCommand, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dtResults As New clsRalbetoDtPaymentType


          sdaAdapter.Fill(dtResults)
          Return dtResults
        End Using
      End Using
    Catch exc As Threading.ThreadAbortException
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table ""PaymentType"": " & _
                                      exc.Message, exc)
    End Try

  End Function

#End Region

#Region "Methods - Public - GetDataTable Using Unique Indexes"

  ''' <summary>
  ''' A method to get data for table "PaymentType".
  ''' </summary>
  ''' <param name="scConnection">An initialised SqlClient.SqlConnection object (required).</param>
  ''' <param name="intPaymentTypeID">A System.Int32 value.</param>
  ''' <returns>A filled typed datatable clsRalbetoDtPaymentType.</returns>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intPaymentTypeID As Integer) As clsRalbetoDtPaymentType
    ' Lookup by one ID into the typed table. No matching ID gives an empty table.
    Try
      Dim strCommand As String

      ' Only the fixed @PaymentTypeID placeholder appears here, so no caller-supplied name reaches
      ' the SQL text.
      strCommand = "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentName] " & _
                   "FROM [PaymentType] " & _
                   "WHERE [PaymentTypeID] = @PaymentTypeID"

      Using scCommand As New SqlCommand(strCommand, scConnection)
        scCommand.CommandTimeout = 15

        ' AddWithValue infers SqlDbType.Int from the Integer argument.
        scCommand.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dtResults As New clsRalbetoDtPaymentType


          sdaAdapter.Fill(dtResults)
          Return dtResults
        End Using
      End Using
    Catch exc As Threading.ThreadAbortException
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table ""PaymentType"": " & _
                                       exc.Message, exc)
    End Try

  End Function

#End Region

#Region "Methods - Public - GetDataTable Using Unique Indexes Sort"

  ''' <summary>
  ''' A method to get data for table "PaymentType".
  ''' </summary>
  ''' <param name="strOrderBy">The column to sort the data by, for example: [PaymentTypeID]</param>
  ''' <param name="scConnection">An initialised SqlClient.SqlConnection object (required).</param>
  ''' <param name="intPaymentTypeID">A System.Int32 value.</param>
  ''' <returns>A filled typed datatable clsRalbetoDtPaymentType.</returns>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intPaymentTypeID As Integer) As clsRalbetoDtPaymentType
    ' Lookup by one ID, sorted by the checked expression.
    Try
      Dim strCommand As String

      strCommand = "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentName] " & _
                   "FROM [PaymentType] " & _
                   "WHERE [PaymentTypeID] = @PaymentTypeID " & _
                   "ORDER BY " & CheckPaymentTypeOrderBy(strOrderBy)

      Using scCommand As New SqlCommand(strCommand, scConnection)
        scCommand.CommandTimeout = 15

        scCommand.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dtResults As New clsRalbetoDtPaymentType


          sdaAdapter.Fill(dtResults)
          Return dtResults
        End Using
      End Using
    Catch exc As Threading.ThreadAbortException
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataTable: Error retrieving data from table ""PaymentType"": " & _
                                       exc.Message, exc)
    End Try

  End Function

#End Region

#Region "Methods - Public - GetDataSet"

  ''' <summary>
  ''' A method to get data for table "PaymentType".
  ''' </summary>
  ''' <param name="scConnection">An initialised SqlClient.SqlConnection object (required).</param>
  ''' <returns>A filled typed dataset clsRalbetoDsPaymentType.</returns>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsPaymentType

    ' The whole table goes into the typed data set, with no filter and in no guaranteed order.
    Try
      Dim strCommand As String

      strCommand = "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentName] " & _
                   "FROM [PaymentType]"

      Using scCommand As New SqlCommand(strCommand, scConnection)
        scCommand.CommandTimeout = 15
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsResults As New clsRalbetoDsPaymentType


          ' Rows go into the data set table named "PaymentType". If the typed set had no table of
          ' that name, Fill would add a plain DataTable rather than fail, so this name must match
          ' the typed table.
          sdaAdapter.Fill(dsResults, "PaymentType")
          Return dsResults
        End Using
      End Using
    Catch exc As Threading.ThreadAbortException
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataSet: Error retrieving data from table ""PaymentType"": " & _
                                      exc.Message, exc)
    End Try

  End Function

#End Region

#Region "Methods - Public - GetDataSet Sort"

  ''' <summary>
  ''' A method to get data for table "PaymentType".
  ''' </summary>
  ''' <param name="strOrderBy">The column to sort the data by, for example: [PaymentTypeID]</param>
  ''' <param name="scConnection">An initialised SqlClient.SqlConnection object (required).</param>
  ''' <returns>A filled typed dataset clsRalbetoDsPaymentType.</returns>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsPaymentType

    ' The whole table goes into the data set, sorted by the checked expression.
    Try
      Dim strCommand As String

      strCommand = "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentName] " & _
                   "FROM [PaymentType]"
      strCommand &= " ORDER BY " & CheckPaymentTypeOrderBy(strOrderBy)

      Using scCommand As New SqlCommand(strCommand, scConnection)
        scCommand.CommandTimeout = 15
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsResults As New clsRalbetoDsPaymentType


          sdaAdapter.Fill(dsResults, "PaymentType")
          Return dsResults
        End Using
      End Using
    Catch exc As Threading.ThreadAbortException
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataSet: Error retrieving data from table ""PaymentType"": " & _
                                      exc.Message, exc)
    End Try

  End Function

#End Region

#Region "Methods - Public - GetDataSet Using Params"

  ''' <summary>
  ''' A method to get data for table "PaymentType".
  ''' </summary>
  ''' <param name="scConnection">An initialised SqlClient.SqlConnection object (required).</param>
  ''' <param name="aspParams">A variable length array of SqlClient.SqlParameter objects (optional). Each parameter must begin with an "@", and relate to a column, for example [PaymentTypeID]. If there is more than one parameter, then the AND operator is used between each parameter.</param>
  ''' <returns>A filled typed dataset clsRalbetoDsPaymentType.</returns>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPaymentType

    ' Exact-match filter, as in GetDataTable, but the result goes into the data set.
    Try
      Dim strCommand As String
      Dim astrParamStings As New List(Of String)

      strCommand = "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentName] " & _
                   "FROM [PaymentType]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New _
         ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        astrParamStings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If astrParamStings.Count > 0 Then strCommand &= " WHERE " & Join(astrParamStings.ToArray, " AND ")

      Using scCommand As New SqlCommand(strCommand, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsResults As New clsRalbetoDsPaymentType


          sdaAdapter.Fill(dsResults, "PaymentType")
          Return dsResults
        End Using
      End Using
    Catch exc As Threading.ThreadAbortException
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataSet: Error retrieving data from table ""PaymentType"": " & _
                                      exc.Message, exc)
    End Try

  End Function

#End Region

#Region "Methods - Public - GetDataSet Using Params Sort"

  ''' <summary>
  ''' A method to get data for table "PaymentType".
  ''' </summary>
  ''' <param name="strOrderBy">The column to sort the data by, for example: [PaymentTypeID]</param>
  ''' <param name="scConnection">An initialised SqlClient.SqlConnection object (required).</param>
  ''' <param name="aspParams">A variable length array of SqlClient.SqlParameter objects (optional). Each parameter must begin with an "@", and relate to a column, for example [PaymentTypeID]. If there is more than one parameter, then the AND operator is used between each parameter.</param>
  ''' <returns>A filled typed dataset clsRalbetoDsPaymentType.</returns>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPaymentType

    ' Exact-match filter and checked sort, with the result in the data set.
    Try
      Dim strCommand As String
      Dim astrParamStings As New List(Of String)

      strCommand = "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentName] " & _
                   "FROM [PaymentType]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New _
         ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        astrParamStings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If astrParamStings.Count > 0 Then strCommand &= " WHERE " & Join(astrParamStings.ToArray, " AND ")
      strCommand &= " ORDER BY " & CheckPaymentTypeOrderBy(strOrderBy)

      Using scCommand As New SqlCommand(strCommand, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsResults As New clsRalbetoDsPaymentType


          sdaAdapter.Fill(dsResults, "PaymentType")
          Return dsResults
        End Using
      End Using
    Catch exc As Threading.ThreadAbortException
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataSet: Error retrieving data from table ""PaymentType"": " & _
                                      exc.Message, exc)
    End Try

  End Function

#End Region

#Region "Methods - Public - GetDataSet Using Params Like"

  ''' <summary>
  ''' A method to get data for table "PaymentType".
  ''' </summary>
  ''' <param name="scConnection">An initialised SqlClient.SqlConnection object (required).</param>
  ''' <param name="aspParams">A variable length array of SqlClient.SqlParameter objects (optional). Each parameter must begin with an "@", and relate to a column, for example [PaymentTypeID]. If there is more than one parameter, then the AND operator is used between each parameter.</param>
  ''' <returns>A filled typed dataset clsRalbetoDsPaymentType.</returns>
  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPaymentType

    ' LIKE filter, as in GetDataTableLike, with the result in the data set.
    Try
      Dim strCommand As String
      Dim astrParamStings As New List(Of String)

      strCommand = "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentName] " & _
                   "FROM [PaymentType]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New _
         ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' String values use LIKE and all others use "=".
        If TypeOf spParam.Value Is String Then
          astrParamStings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          astrParamStings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If astrParamStings.Count > 0 Then strCommand &= " WHERE " & Join(astrParamStings.ToArray, " AND ")

      Using scCommand As New SqlCommand(strCommand, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsResults As New clsRalbetoDsPaymentType


          sdaAdapter.Fill(dsResults, "PaymentType")
          Return dsResults
        End Using
      End Using
    Catch exc As Threading.ThreadAbortException
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataSet: Error retrieving data from table ""PaymentType"": " & _
                                      exc.Message, exc)
    End Try

  End Function

#End Region

#Region "Methods - Public - GetDataSet Using Params Like Sort"

  ''' <summary>
  ''' A method to get data for table "PaymentType".
  ''' </summary>
  ''' <param name="strOrderBy">The column to sort the data by, for example: [PaymentTypeID]</param>
  ''' <param name="scConnection">An initialised SqlClient.SqlConnection object (required).</param>
  ''' <param name="aspParams">A variable length array of SqlClient.SqlParameter objects (optional). Each parameter must begin with an "@", and relate to a column, for example [PaymentTypeID]. If there is more than one parameter, then the AND operator is used between each parameter.</param>
  ''' <returns>A filled typed dataset clsRalbetoDsPaymentType.</returns>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPaymentType

    ' LIKE filter and checked sort, with the result in the data set.
    Try
      Dim strCommand As String
      Dim astrParamStings As New List(Of String)

      strCommand = "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentName] " & _
                   "FROM [PaymentType]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New _
         ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' String values use LIKE and all others use "=".
        If TypeOf spParam.Value Is String Then
          astrParamStings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          astrParamStings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      If astrParamStings.Count > 0 Then strCommand &= " WHERE " & Join(astrParamStings.ToArray, " AND ")
      strCommand &= " ORDER BY " & CheckPaymentTypeOrderBy(strOrderBy)

      Using scCommand As New SqlCommand(strCommand, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsResults As New clsRalbetoDsPaymentType


          sdaAdapter.Fill(dsResults, "PaymentType")
          Return dsResults
        End Using
      End Using
    Catch exc As Threading.ThreadAbortException
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataSet: Error retrieving data from table ""PaymentType"": " & _
                                      exc.Message, exc)
    End Try

  End Function

#End Region

#Region "Methods - Public - GetDataSet Using Unique Indexes"

  ''' <summary>
  ''' A method to get data for table "PaymentType".
  ''' </summary>
  ''' <param name="scConnection">An initialised SqlClient.SqlConnection object (required).</param>
  ''' <param name="intPaymentTypeID">A System.Int32 value.</param>
  ''' <returns>A filled typed dataset clsRalbetoDsPaymentType.</returns>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intPaymentTypeID As Integer) As clsRalbetoDsPaymentType
    ' Lookup by one ID into the data set. No matching ID leaves the PaymentType table empty.
    Try
      Dim strCommand As String

      strCommand = "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentName] " & _
                   "FROM [PaymentType] " & _
                   "WHERE [PaymentTypeID] = @PaymentTypeID"

      Using scCommand As New SqlCommand(strCommand, scConnection)
        scCommand.CommandTimeout = 15

        scCommand.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsResults As New clsRalbetoDsPaymentType


          sdaAdapter.Fill(dsResults, "PaymentType")
          Return dsResults
        End Using
      End Using
    Catch exc As Threading.ThreadAbortException
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataSet: Error retrieving data from table ""PaymentType"": " & _
                                       exc.Message, exc)
    End Try

  End Function

#End Region

#Region "Methods - Public - GetDataSet Using Unique Indexes Sort"

  ''' <summary>
  ''' A method to get data for table "PaymentType".
  ''' </summary>
  ''' <param name="strOrderBy">The column to sort the data by, for example: [PaymentTypeID]</param>
  ''' <param name="scConnection">An initialised SqlClient.SqlConnection object (required).</param>
  ''' <param name="intPaymentTypeID">A System.Int32 value.</param>
  ''' <returns>A filled typed dataset clsRalbetoDsPaymentType.</returns>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intPaymentTypeID As Integer) As clsRalbetoDsPaymentType
    ' Lookup by one ID into the data set, sorted by the checked expression.
    Try
      Dim strCommand As String

      strCommand = "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentName] " & _
                   "FROM [PaymentType] " & _
                   "WHERE [PaymentTypeID] = @PaymentTypeID " & _
                   "ORDER BY " & CheckPaymentTypeOrderBy(strOrderBy)

      Using scCommand As New SqlCommand(strCommand, scConnection)
        scCommand.CommandTimeout = 15

        scCommand.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsResults As New clsRalbetoDsPaymentType


          sdaAdapter.Fill(dsResults, "PaymentType")
          Return dsResults
        End Using
      End Using
    Catch exc As Threading.ThreadAbortException
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsRalbetoDbPaymentType.GetDataSet: Error retrieving data from table ""PaymentType"": " & _
                                       exc.Message, exc)
    End Try

  End Function

#End Region

#Region "Methods - Public - GetRecord"

  ''' <summary>
  ''' A method to get data for table "PaymentType".
  ''' </summary>
  ''' <param name="scConnection">An initialised SqlClient.SqlConnection object (required).</param>
  ''' <param name="intPaymentTypeID">A System.Int32 value.</param>
  ''' <returns>A filled typed dataset clsRalbetoDsPaymentType.</returns>
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intPaymentTypeID As Integer) As clsRalbetoDsPaymentType
    ' Same query and result type as GetDataSet with an ID. Only the error message text differs.
    Try
      Dim strCommand As String

      strCommand = "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentName] " & _
                   "FROM [PaymentType] " & _
                   "WHERE [PaymentTypeID] = @PaymentTypeID"

      Using scCommand As New SqlCommand(strCommand, scConnection)
        scCommand.CommandTimeout = 15

        scCommand.Parameters.AddWithValue("@PaymentTypeID", intPaymentTypeID)

        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsResults As New clsRalbetoDsPaymentType


          sdaAdapter.Fill(dsResults, "PaymentType")
          Return dsResults
        End Using
      End Using
    Catch exc As Threading.ThreadAbortException
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsRalbetoDbPaymentType.GetRecord: Error retrieving data from table ""PaymentType"": " & _
                                       exc.Message, exc)
    End Try

  End Function

#End Region

#Region "Methods - Public - GetRecord Using Params"

  ''' <summary>
  ''' A method to get data for table "PaymentType".
  ''' </summary>
  ''' <param name="scConnection">An initialised SqlClient.SqlConnection object (required).</param>
  ''' <param name="aspParams">A variable length array of SqlClient.SqlParameter objects (optional). Each parameter must begin with an "@", and relate to a column, for example [PaymentTypeID]. If there is more than one parameter, then the AND operator is used between each parameter.</param>
  ''' <returns>A filled typed dataset clsRalbetoDsPaymentType.</returns>
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPaymentType

    ' Same filter as GetDataSet with parameters. Every matching row is returned, which may be none
    ' or several.
    Try
      Dim strCommand As String
      Dim astrParamStings As New List(Of String)

      strCommand = "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentName] " & _
                   "FROM [PaymentType]"

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New _
         ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        astrParamStings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      If astrParamStings.Count > 0 Then strCommand &= " WHERE " & Join(astrParamStings.ToArray, " AND ")

      Using scCommand As New SqlCommand(strCommand, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Dim dsResults As New clsRalbetoDsPaymentType


          sdaAdapter.Fill(dsResults, "PaymentType")
          Return dsResults
        End Using
      End Using
    Catch exc As Threading.ThreadAbortException
      Throw
    Catch exc As Exception
      Throw New ApplicationException("clsRalbetoDbPaymentType.GetRecord: Error retrieving data from table ""PaymentType"": " & _
                                      exc.Message, exc)
    End Try

  End Function

#End Region

End Class
