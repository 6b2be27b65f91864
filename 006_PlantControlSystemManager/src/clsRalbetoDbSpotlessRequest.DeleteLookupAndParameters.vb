Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpotlessRequest

#Region "Methods"

  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray ByVal aspParams() As SqlParameter)
    Try
      ' Build select command
      Dim strSqlCommand As String = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], " & _
        "[ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], " & _
        "[CompanyCode], [SpotlessOrderID], [Created] " & _
        "FROM [SpotlessRequest]"

      ' Conditions are joined with AND, so a row must satisfy all of them. With no parameters
      ' there is no WHERE clause and the whole table is read.
      Dim asWhereConditions As New List(Of String)

      ' Build filter clause from parameters
      For Each spParam As SqlParameter In aspParams
        ' The name does double duty: without its '@' it becomes the column, and with it the
        ' placeholder. A name lacking '@' is rejected before any SQL is sent.
        If Not spParam.ParameterName.StartsWith("@"c) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ElseIf TypeOf spParam.Value Is String Then
          ' String values are compared with LIKE. Values from the LikeParam builders are wrapped
          ' in %, so they match anywhere in the column. Values from the plain Param builders get
          ' no added %, so they must match the whole column value.
          asWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

        Else
          ' Guid, Date and other non-string values use plain equality.
          asWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

        End If
      Next

      ' Add WHERE clause to command 
      If asWhereConditions.Count > 0 Then strSqlCommand = strSqlCommand & " WHERE " & Join(asWhereConditions.ToArray, " AND ")

      ' Add ORDER BY clause to command 
      strSqlCommand = strSqlCommand & " ORDER BY " & OrderByTerm(strOrderBy)

      ' Run command
      Using cmdCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
        ' Timeout is in seconds; a query running longer fails and is rethrown as the wrapped
        ' ApplicationException.
        cmdCommand.CommandTimeout = 15

        ' Add parameters
        cmdCommand.Parameters.AddRange(aspParams)

        ' Fill the dataset
        Using adpAdapter As New SqlDataAdapter(cmdCommand)
          adpAdapter.Fill(dsDataSet, "SpotlessRequest")
        End Using

      End Using

    Catch exThread As Threading.ThreadAbortException
      ' Rethrown unchanged so a thread abort is not turned into an ApplicationException by the
      ' general handler below.
      Throw

    Catch exError As Exception
      ' The inner exception keeps the original SqlException or ArgumentException for callers that
      ' need its details.
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " & exError.Message, exError)

    End Try
  End Sub

  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSpotlessRequestID As System.Guid)
    Try
      ' Build select command
      Dim strSqlCommand As String = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], " & _
        "[ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], " & _
        "[CompanyCode], [SpotlessOrderID], [Created] " & _
        "FROM [SpotlessRequest] " & _
        "WHERE [SpotlessRequestID] = @SpotlessRequestID"

      ' Run command
      Using cmdCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15

        ' AddWithValue infers SqlDbType.UniqueIdentifier from the Guid argument.
        cmdCommand.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)

        ' Fill the dataset
        Using adpAdapter As New SqlDataAdapter(cmdCommand)
          adpAdapter.Fill(dsDataSet, "SpotlessRequest")
        End Using

      End Using

    Catch exThread As Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " & exError.Message, exError)

    End Try
  End Sub

  ''' <summary>
  ''' Opens a connection of its own from modGlobals.Connection.RalbetoConnectionString and uses no
  ''' transaction. The delete therefore takes effect at once and is not part of any transaction a
  ''' caller holds on another connection.
  ''' </summary>
  Friend Shared Sub Delete(ByVal guidSpotlessRequestID As System.Guid)
    Try
      ' Build the SqlCommand
      Dim strSqlCommand As String = "DELETE FROM [SpotlessRequest] WHERE [SpotlessRequestID] = @SpotlessRequestID"

      'Create the connection
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' ExecuteNonQuery needs an open connection; this overload owns the connection, so it opens
        ' it here.
        scConnection.Open()

        ' Open a command object
        Using cmdCommand As New SqlCommand(strSqlCommand, scConnection)
          cmdCommand.CommandTimeout = 15

          ' Add parameters
          cmdCommand.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)

          ' Run command
          cmdCommand.ExecuteNonQuery()
        End Using

        ' Closes the connection on success. If an exception occurs, the Dispose at End Using
        ' closes it instead.
        scConnection.Close()
      End Using

    Catch exThread As Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Delete: Error deleting data from table ""SpotlessRequest"": " & exError.Message, exError)

    End Try
  End Sub

  ''' <summary>
  ''' Deletes, on its own connection, the rows where every parameter's column equals its value.
  ''' Unlike FillLikeSort, strings also use '=', so a LikeParam value such as '%North%' matches only
  ''' text that literally contains those % signs. With no parameters the statement has no WHERE
  ''' clause and removes every row in the table.
  ''' </summary>
  Friend Shared Sub Delete(ParamArray ByVal aspParams() As SqlParameter)
    Try
      Dim strSqlCommand As String = "DELETE FROM [SpotlessRequest]"
      Dim asWhereConditions As New List(Of String)

      ' Open the connection
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' The connection is opened before parameter names are checked, so a bad name throws with
        ' the connection open; the Using block still closes it.
        scConnection.Open()

        ' Build filter clause from parameters
        For Each spParam As SqlParameter In aspParams
          If Not spParam.ParameterName.StartsWith("@"c) Then
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          Else
            ' Trim("@"c) removes '@' from both ends, so "@CompanyCode" becomes the column
            ' [CompanyCode] compared to @CompanyCode.
            asWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
          End If
        Next

        ' Add WHERE clause to command 
        If asWhereConditions.Count > 0 Then strSqlCommand = strSqlCommand & " WHERE " & Join(asWhereConditions.ToArray, " AND ")

        ' Open a command object
        Using cmdCommand As New SqlCommand(strSqlCommand, scConnection)
          cmdCommand.CommandTimeout = 15

          ' Add parameters
          cmdCommand.Parameters.AddRange(aspParams)

          ' Run command
          cmdCommand.ExecuteNonQuery()

        End Using

        scConnection.Close()
      End Using

    Catch exThread As Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Delete: Error deleting data from table ""SpotlessRequest"": " & exError.Message, exError)

    End Try
  End Sub

  ''' <summary>
  ''' Runs on the caller's connection, which must already be open. If that connection has a pending
  ''' local transaction, SqlCommand refuses a command without it, so use the overload that takes the
  ''' transaction there.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal guidSpotlessRequestID As System.Guid)
    Try
      ' Build the SqlCommand
      Dim strSqlCommand As String = "DELETE FROM [SpotlessRequest] WHERE [SpotlessRequestID] = @SpotlessRequestID"

      ' Open a command object
      Using cmdCommand As New SqlCommand(strSqlCommand, scConnection)
        cmdCommand.CommandTimeout = 15

        ' Add parameters
        cmdCommand.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)

        ' Run command
        cmdCommand.ExecuteNonQuery()
      End Using

    Catch exThread As Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Delete: Error deleting data from table ""SpotlessRequest"": " & exError.Message, exError)

    End Try
  End Sub

  ''' <summary>
  ''' Same filter rules as the parameter-array Delete that opens its own connection: '=' for every
  ''' type, AND between conditions, and no WHERE clause when aspParams is empty. Here the caller's
  ''' connection is used and must already be open.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ParamArray ByVal aspParams() As SqlParameter)
    Try
      Dim strSqlCommand As String = "DELETE FROM [SpotlessRequest]"
      Dim asWhereConditions As New List(Of String)

      ' Build filter clause from parameters
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@"c) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          asWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next

      ' Add WHERE clause to command 
      If asWhereConditions.Count > 0 Then strSqlCommand = strSqlCommand & " WHERE " & Join(asWhereConditions.ToArray, " AND ")

      ' Open a command object
      Using cmdCommand As New SqlCommand(strSqlCommand, scConnection)
        cmdCommand.CommandTimeout = 15

        ' Add parameters
        cmdCommand.Parameters.AddRange(aspParams)

        ' Run command
        cmdCommand.ExecuteNonQuery()
      End Using

    Catch exThread As Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Delete: Error deleting data from table ""SpotlessRequest"": " & exError.Message, exError)

    End Try
  End Sub

  ''' <summary>
  ''' The command is enlisted in stTransaction, so the delete becomes permanent only when the caller
  ''' commits and is undone on rollback.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSpotlessRequestID As System.Guid)
    Try
      ' Build the SqlCommand
      Dim strSqlCommand As String = "DELETE FROM [SpotlessRequest] WHERE [SpotlessRequestID] = @SpotlessRequestID"

      ' Open a command object
      Using cmdCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15

        ' Add parameters
        cmdCommand.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)

        ' Run command
        cmdCommand.ExecuteNonQuery()
      End Using

    Catch exThread As Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Delete: Error deleting data from table ""SpotlessRequest"": " & exError.Message, exError)

    End Try
  End Sub

  ''' <summary>
  ''' Transactional form of the parameter-array delete. It has the same equality-only filter, and
  ''' with no parameters it clears the whole table inside the caller's transaction.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray ByVal aspParams() As SqlParameter)
    Try
      Dim strSqlCommand As String = "DELETE FROM [SpotlessRequest]"
      Dim asWhereConditions As New List(Of String)

      ' Build filter clause from parameters
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@"c) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        Else
          asWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next

      ' Add WHERE clause to command 
      If asWhereConditions.Count > 0 Then strSqlCommand = strSqlCommand & " WHERE " & Join(asWhereConditions.ToArray, " AND ")

      ' Open a command object
      Using cmdCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15

        ' Add parameters
        cmdCommand.Parameters.AddRange(aspParams)

        ' Run command
        cmdCommand.ExecuteNonQuery()
      End Using

    Catch exThread As Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Delete: Error deleting data from table ""SpotlessRequest"": " & exError.Message, exError)

    End Try
  End Sub

  ''' <summary>
  ''' Searches an already loaded dtTable in memory and does not touch the database. It turns the
  ''' parameters into a DataTable.Select expression and returns the first matching row, or Nothing
  ''' when none match.
  ''' </summary>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest, ParamArray ByVal aspParams() As SqlParameter) As clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest
    Dim asParamStrings As New List(Of String)
    Try
      For Each spParam As SqlParameter In aspParams
        ' Substring(1) below drops only the first character, so the name must start with '@' for
        ' the rest to be the column name.
        If Not spParam.ParameterName.StartsWith("@"c) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Quotes inside strings are doubled to fit expression syntax. For example, "Main St's"
        ' becomes ShipToStreet = 'Main St''s'. A LikeParam value keeps its % signs, and '='
        ' compares them literally.
        If TypeOf spParam.Value Is String Then
          ' String
          asParamStrings.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")

        ElseIf TypeOf spParam.Value Is Boolean Then
          ' Boolean
          asParamStrings.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))

        ElseIf TypeOf spParam.Value Is Date Then
          ' DateTime
          asParamStrings.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

        ElseIf IsNumeric(spParam.Value) Then
          ' Numeric
          asParamStrings.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

        ElseIf TypeOf spParam.Value Is System.Guid Then
          ' Unique identifier
          asParamStrings.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")

        Else
          ' Values of any other type, including DBNull, cannot be expressed here and raise this
          ' error, which the handler below wraps.
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next

      ' Find row that meets these criteria
      Dim asRows() As clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest = CType(dtTable.Select(String.Join(" AND ", asParamStrings.ToArray)), clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest())
      ' With no parameters the filter string is empty and Select returns all rows, so the table's
      ' first row comes back. No match returns Nothing rather than throwing.
      If asRows Is Nothing OrElse asRows.Length = 0 Then
        Return Nothing
      Else
        ' When several rows match, only the first one Select returns is used.
        Return asRows(0)
      End If

    Catch exThread As Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.LookupDataRowFromTable: Error filtering data in table ""SpotlessRequest"": " & exError.Message, exError)

    End Try
  End Function

  ''' <summary>
  ''' Applies the same filter rules as LookupDataRowFromTable but returns a new typed table holding
  ''' copies of all matching rows. The table is empty when nothing matches.
  ''' </summary>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest, ParamArray ByVal aspParams() As SqlParameter) As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
    Dim asParamStrings As New List(Of String)
    Dim dtResult As clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
    Try
      ' A fresh table is used, so the rows imported into it are separate from dtTable's rows and
      ' changes to one do not alter the other.
      dtResult = New clsRalbetoDbSpotlessRequest.clsRalbetoDtSpotlessRequest
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@"c) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        If TypeOf spParam.Value Is String Then
          ' String
          asParamStrings.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")

        ElseIf TypeOf spParam.Value Is Boolean Then
          ' Boolean
          asParamStrings.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))

        ElseIf TypeOf spParam.Value Is Date Then
          ' DateTime
          asParamStrings.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

        ElseIf IsNumeric(spParam.Value) Then
          ' Numeric
          asParamStrings.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

        ElseIf TypeOf spParam.Value Is System.Guid Then
          ' Unique identifier
          asParamStrings.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")

        Else
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next

      ' Find rows that meets these criteria
      Dim asRows() As clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest = CType(dtTable.Select(String.Join(" AND ", asParamStrings.ToArray)), clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest())
      If asRows IsNot Nothing Then
        ' Copy these rows into the return table
        For Each drRow As clsRalbetoDbSpotlessRequest.clsRalbetoDrSpotlessRequest In asRows
          ' ImportRow copies the values together with the row state and original values, so a
          ' Modified row in dtTable is still Modified in the result.
          dtResult.ImportRow(drRow)
        Next
      End If

    Catch exThread As Threading.ThreadAbortException
      Throw

    Catch exError As Exception
      Throw New ApplicationException("clsRalbetoDbSpotlessRequest.LookupDataTableFromTable: Error filtering data in table ""SpotlessRequest"": " & exError.Message, exError)

    End Try
    ' Reached only when no exception was thrown; any failure above leaves through the handlers
    ' instead.
    Return dtResult
  End Function

  ''' <summary>
  ''' Sets the SqlDbType explicitly rather than letting it be inferred. FillLikeSort and Delete
  ''' compare this Guid with '='.
  ''' </summary>
  Friend Shared Function ParamSpotlessRequestID(ByVal guidSpotlessRequestID As System.Guid) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@SpotlessRequestID", .SqlDbType = SqlDbType.UniqueIdentifier, .Value = guidSpotlessRequestID}
  End Function

  ''' <summary>
  ''' Plain string builder: FillLikeSort still matches it with LIKE, but with no added % it must
  ''' equal the whole column value. Delete compares it with '='.
  ''' </summary>
  Friend Shared Function ParamRequestType(ByVal strRequestType As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@RequestType", .SqlDbType = SqlDbType.NVarChar, .Value = strRequestType}
  End Function

  ''' <summary>
  ''' Wraps the text in % for a contains search and turns each literal [, % and _ into [[], [%]
  ''' and [_]. For example, "10%" becomes "%10[%]%". A Nothing argument throws when Replace is called.
  ''' </summary>
  Friend Shared Function LikeParamRequestType(ByVal strRequestType As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@RequestType", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strRequestType) & "%"}
  End Function

  ''' <summary>
  ''' The request date is passed as NVarChar text, so the SQL comparison is textual.
  ''' LookupDataRowFromTable likewise quotes it as a string, not a #date# literal.
  ''' </summary>
  Friend Shared Function ParamRequestDate(ByVal strRequestDate As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@RequestDate", .SqlDbType = SqlDbType.NVarChar, .Value = strRequestDate}
  End Function

  Friend Shared Function LikeParamRequestDate(ByVal strRequestDate As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@RequestDate", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strRequestDate) & "%"}
  End Function

  Friend Shared Function ParamRequestOrderID(ByVal strRequestOrderID As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@RequestOrderID", .SqlDbType = SqlDbType.NVarChar, .Value = strRequestOrderID}
  End Function

  Friend Shared Function LikeParamRequestOrderID(ByVal strRequestOrderID As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@RequestOrderID", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strRequestOrderID) & "%"}
  End Function

  ''' <summary>
  ''' The total is also passed as text, so in the in-memory lookups it is quoted and compared as a
  ''' string rather than formatted as a number.
  ''' </summary>
  Friend Shared Function ParamRequestTotal(ByVal strRequestTotal As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@RequestTotal", .SqlDbType = SqlDbType.NVarChar, .Value = strRequestTotal}
  End Function

  ''' <summary>
  ''' Contains-search form of ParamRequestTotal; the text is wrapped in % after EscapeLikeWildcards
  ''' processes it.
  ''' </summary>
  Friend Shared Function LikeParamRequestTotal(ByVal strRequestTotal As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@RequestTotal", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strRequestTotal) & "%"}
  End Function

  Friend Shared Function ParamShipToName(ByVal strShipToName As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@ShipToName", .SqlDbType = SqlDbType.NVarChar, .Value = strShipToName}
  End Function

  Friend Shared Function LikeParamShipToName(ByVal strShipToName As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@ShipToName", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strShipToName) & "%"}
  End Function

  Friend Shared Function ParamShipToDeliverTo(ByVal strShipToDeliverTo As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@ShipToDeliverTo", .SqlDbType = SqlDbType.NVarChar, .Value = strShipToDeliverTo}
  End Function

  Friend Shared Function LikeParamShipToDeliverTo(ByVal strShipToDeliverTo As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@ShipToDeliverTo", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strShipToDeliverTo) & "%"}
  End Function

  Friend Shared Function ParamShipToStreet(ByVal strShipToStreet As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@ShipToStreet", .SqlDbType = SqlDbType.NVarChar, .Value = strShipToStreet}
  End Function

  Friend Shared Function LikeParamShipToStreet(ByVal strShipToStreet As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@ShipToStreet", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strShipToStreet) & "%"}
  End Function

  Friend Shared Function ParamShipToCity(ByVal strShipToCity As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@ShipToCity", .SqlDbType = SqlDbType.NVarChar, .Value = strShipToCity}
  End Function

  Friend Shared Function LikeParamShipToCity(ByVal strShipToCity As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@ShipToCity", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strShipToCity) & "%"}
  End Function

  Friend Shared Function ParamShipToState(ByVal strShipToState As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@ShipToState", .SqlDbType = SqlDbType.NVarChar, .Value = strShipToState}
  End Function

  Friend Shared Function LikeParamShipToState(ByVal strShipToState As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@ShipToState", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strShipToState) & "%"}
  End Function

  Friend Shared Function ParamShipToPostalCode(ByVal strShipToPostalCode As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@ShipToPostalCode", .SqlDbType = SqlDbType.NVarChar, .Value = strShipToPostalCode}
  End Function

  Friend Shared Function LikeParamShipToPostalCode(ByVal strShipToPostalCode As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@ShipToPostalCode", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strShipToPostalCode) & "%"}
  End Function

  Friend Shared Function ParamShipToCountry(ByVal strShipToCountry As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@ShipToCountry", .SqlDbType = SqlDbType.NVarChar, .Value = strShipToCountry}
  End Function

  Friend Shared Function LikeParamShipToCountry(ByVal strShipToCountry As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@ShipToCountry", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strShipToCountry) & "%"}
  End Function

  Friend Shared Function ParamBillToName(ByVal strBillToName As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@BillToName", .SqlDbType = SqlDbType.NVarChar, .Value = strBillToName}
  End Function

  Friend Shared Function LikeParamBillToName(ByVal strBillToName As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@BillToName", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strBillToName) & "%"}
  End Function

  Friend Shared Function ParamPaymentTerm(ByVal strPaymentTerm As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@PaymentTerm", .SqlDbType = SqlDbType.NVarChar, .Value = strPaymentTerm}
  End Function

  Friend Shared Function LikeParamPaymentTerm(ByVal strPaymentTerm As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@PaymentTerm", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strPaymentTerm) & "%"}
  End Function

  ''' <summary>
  ''' Exact-match builder for CompanyCode; pair it with LikeParamCompanyCode when a partial match is
  ''' wanted in FillLikeSort.
  ''' </summary>
  Friend Shared Function ParamCompanyCode(ByVal strCompanyCode As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@CompanyCode", .SqlDbType = SqlDbType.NVarChar, .Value = strCompanyCode}
  End Function

  Friend Shared Function LikeParamCompanyCode(ByVal strCompanyCode As String) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@CompanyCode", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strCompanyCode) & "%"}
  End Function

  ''' <summary>
  ''' Guid value, so FillLikeSort uses '=' and the in-memory lookups compare it as quoted text.
  ''' </summary>
  Friend Shared Function ParamSpotlessOrderID(ByVal guidSpotlessOrderID As System.Guid) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@SpotlessOrderID", .SqlDbType = SqlDbType.UniqueIdentifier, .Value = guidSpotlessOrderID}
  End Function

  ''' <summary>
  ''' SqlDbType.DateTime value. In LookupDataRowFromTable it is formatted as a #MM/dd/yyyy
  ''' HH:mm:ss.fffffff# literal in the invariant culture, so the match includes fractional seconds.
  ''' </summary>
  Friend Shared Function ParamCreated(ByVal dtCreated As Date) As SqlParameter
    Return New SqlParameter() With {.ParameterName = "@Created", .SqlDbType = SqlDbType.DateTime, .Value = dtCreated}
  End Function

#End Region

End Class
