Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMuscle

#Region " Shared Methods "

  ''' <summary>
  ''' Performs a SELECT and Fills the DataSet with data from the database, WHERE field = @value (with a parameter).
  ''' </summary>
  ''' <param name="dsDataSet" type="DataSet">
  ''' <para>The DataSet to fill in. The table name will be populated with the value of the current object.</para>
  ''' </param>
  ''' <param name="aspParams" type="SqlClient.SqlParameters()">
  ''' <para>An array of parameters for the WHERE clause. Example: FieldName=@FieldName</para>
  ''' </param>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
    Try
      Dim strCommand As String
      Dim aspParam As SqlParameter
      Dim astrWhereClauses As New List(Of String)

      ' This procedure selects all data from table [MSAMuscle] and fills the DataSet with the data.

      strCommand = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
      ' If specific parameters were provided, generate WHERE clause and append parameters to command string.
      For Each aspParam In aspParams
        ' Each parameter name is also its column name. Trim removes "@" from both ends, so
        ' "@fldMSAMuscleHAMNo" yields "[fldMSAMuscleHAMNo] = @fldMSAMuscleHAMNo". A name that is
        ' not a column of [MSAMuscle] fails at the server.
        If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        ' Must use = operator instead of LIKE, because LIKE does not work with Text/Memo fields.
        astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
      Next
      ' With no parameters there is no WHERE clause and every row is loaded. Several parameters
      ' are joined with AND.
      If astrWhereClauses.Count > 0 Then strCommand &= " WHERE " & Join(astrWhereClauses.ToArray, " AND ")

      ' stTransaction may be Nothing. If scConnection has a pending transaction, it must be passed
      ' here, or SqlCommand refuses to run.
      Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
        ' 30 seconds, the same as the SqlCommand default.
        scCommand.CommandTimeout = 30
        ' The same array is bound to the command, so every placeholder in the WHERE text gets a
        ' value. A SqlParameter can belong to only one parameter collection, so pass new parameter
        ' objects on each call.
        scCommand.Parameters.AddRange(aspParams)
        Using saAdapter As New SqlDataAdapter(scCommand)
          ' The adapter opens a closed connection and closes it again, but leaves an open one
          ' open. Rows go into the "MSAMuscle" table of dsDataSet, which is created if absent.
          ' Existing rows are kept, and if that table has a primary key, rows with the same key
          ' are refreshed instead of added twice.
          saAdapter.Fill(dsDataSet, "MSAMuscle")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not wrapped in an ApplicationException by the
      ' general catch below.
      Throw
    Catch ex As Exception
      ' The inner exception keeps the original SqlException for callers that need the server
      ' error.
      Throw New ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table ""MSAMuscle"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Performs a SELECT and Fills the DataSet with data from the database, WHERE field = @value (with a parameter).
  ''' </summary>
  ''' <param name="dsDataSet" type="DataSet">
  ''' <para>The DataSet to fill in. The table name will be populated with the value of the current object.</para>
  ''' </param>
  ''' <param name="aspParams" type="SqlClient.SqlParameters()">
  ''' <para>An array of parameters for the WHERE clause. Example: FieldName=@FieldName</para>
  ''' </param>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
    Try
      Dim strCommand As String
      Dim aspParam As SqlParameter
      Dim astrWhereClauses As New List(Of String)

      ' This procedure selects all data from table [MSAMuscle] and fills the DataSet with the data.

      strCommand = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
      ' If specific parameters were provided, generate WHERE clause and append parameters to command string.
      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        ' Must use = operator instead of LIKE, because LIKE does not work with Text/Memo fields.
        astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
      Next
      If astrWhereClauses.Count > 0 Then strCommand &= " WHERE " & Join(astrWhereClauses.ToArray, " AND ")
      ' Pass columns from the SELECT list, for example "[fldMSAMuscleIndex], [fldMSAMuscleCode]
      ' DESC".
      strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
      Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using saAdapter As New SqlDataAdapter(scCommand)
          saAdapter.Fill(dsDataSet, "MSAMuscle")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table ""MSAMuscle"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Performs a SELECT and Fills the DataSet with data from the database, WHERE field LIKE @value (with a parameter).
  ''' </summary>
  ''' <param name="dsDataSet" type="DataSet">
  ''' <para>The DataSet to fill in. The table name will be populated with the value of the current object.</para>
  ''' </param>
  ''' <param name="aspParams" type="SqlClient.SqlParameters()">
  ''' <para>An array of parameters for the WHERE clause. Example: FieldName=@FieldName</para>
  ''' </param>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
    Try
      Dim strCommand As String
      Dim aspParam As SqlParameter
      Dim astrWhereClauses As New List(Of String)

      ' This procedure selects all data from table [MSAMuscle] and fills the DataSet with the data.

      strCommand = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
      ' If specific parameters were provided, generate WHERE clause and append parameters to command string.
      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        ' Must use LIKE operator instead of = for text fields; because "Text" type fields in SQL does not support the = operator.
        If TypeOf aspParam.Value Is String Then
          ' Only String values get LIKE, so the wildcards must already be in the value, as
          ' LikeParamfldMSAMuscleCode adds them. A value with no %, _ or [ characters behaves as
          ' an exact match.
          astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
        Else
          ' Numbers and other non-string values keep the exact = comparison.
          astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        End If
      Next
      If astrWhereClauses.Count > 0 Then strCommand &= " WHERE " & Join(astrWhereClauses.ToArray, " AND ")

      Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using saAdapter As New SqlDataAdapter(scCommand)
          saAdapter.Fill(dsDataSet, "MSAMuscle")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table ""MSAMuscle"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Performs a SELECT and Fills the DataSet with data from the database, WHERE field LIKE @value (with a parameter).
  ''' </summary>
  ''' <param name="dsDataSet" type="DataSet">
  ''' <para>The DataSet to fill in. The table name will be populated with the value of the current object.</para>
  ''' </param>
  ''' <param name="aspParams" type="SqlClient.SqlParameters()">
  ''' <para>An array of parameters for the WHERE clause. Example: FieldName=@FieldName</para>
  ''' </param>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
    Try
      Dim strCommand As String
      Dim aspParam As SqlParameter
      Dim astrWhereClauses As New List(Of String)

      ' This procedure selects all data from table [MSAMuscle] and fills the DataSet with the data.

      strCommand = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"
      ' If specific parameters were provided, generate WHERE clause and append parameters to command string.
      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        ' Must use LIKE operator instead of = for text fields; because "Text" type fields in SQL does not support the = operator.
        If TypeOf aspParam.Value Is String Then
          ' Same rule as FillLike: only String values are compared with LIKE.
          astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
        Else
          astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        End If
      Next
      If astrWhereClauses.Count > 0 Then strCommand &= " WHERE " & Join(astrWhereClauses.ToArray, " AND ")
      ' strOrderBy follows the same rule as in FillSort.
      strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
      Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)
        Using saAdapter As New SqlDataAdapter(scCommand)
          saAdapter.Fill(dsDataSet, "MSAMuscle")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table ""MSAMuscle"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Performs a SELECT and Fills the DataSet with data from the database, WHERE field = @value.
  ''' </summary>
  ''' <param name="dsDataSet" type="DataSet">
  ''' <para>The DataSet to fill in. The table name will be populated with the value of the current object.</para>
  ''' </param>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldMSAMuscleCode As String)
    Try

      ' This procedure selects all data from table [MSAMuscle] and fills the DataSet with the data.

      Dim strCommand As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle] WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"
      Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        ' AddWithValue infers the type from the value, so the code is sent as NVarChar.
        ' ParamfldMSAMuscleCode sends VarChar instead.
        scCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
        Using saAdapter As New SqlDataAdapter(scCommand)
          saAdapter.Fill(dsDataSet, "MSAMuscle")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table ""MSAMuscle"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes a record from the database, based upon the value of the primary key(s).
  ''' </summary>
  Friend Shared Sub Delete(ByVal strfldMSAMuscleCode As String)
    Try

      ' This procedure deletes a record from table [MSAMuscle].

      ' If the object corresponds to a record that is subtyped, the record must be deleted
      ' using the provided recordtype. For example an [Animals] record with 
      ' [AnimalType] = "Cat" must be deleted through the [Cats] database object.

      Dim strCommand As String = "DELETE FROM [MSAMuscle] WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"

      ' This opens its own connection from the global connection string. The delete therefore runs
      ' outside any SqlTransaction the caller holds and takes effect on its own.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strCommand, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
          scCommand.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSAMuscle.Delete: Error deleting data from table ""MSAMuscle"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Performs a DELETE FROM for params.
  ''' </summary>
  Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())
    Try

      Dim strCommand As String
      Dim aspParam As SqlParameter
      Dim astrWhereClauses As New List(Of String)

      ' This procedure deletes data from table [MSAMuscle].

      If True Then
        ' If specific parameters were provided, generate WHERE clause and append to command string.

        strCommand = "DELETE FROM [MSAMuscle]"
        ' This uses its own connection, as the single-code Delete does, so it is not part of any
        ' caller transaction.
        Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
          scConnection.Open()
          For Each aspParam In aspParams
            If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
            ' Must use = operator instead of LIKE, because LIKE does not work with Text/Memo fields.
            astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
          Next
          ' With no parameters the statement is a bare DELETE FROM [MSAMuscle] and removes every
          ' row in the table.
          If astrWhereClauses.Count > 0 Then strCommand &= " WHERE " & Join(astrWhereClauses.ToArray, " AND ")

          Using scCommand As New SqlCommand(strCommand, scConnection)
            scCommand.CommandTimeout = 30
            scCommand.Parameters.AddRange(aspParams)
            scCommand.ExecuteNonQuery()
          End Using
          scConnection.Close()
        End Using
      End If

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSAMuscle.Delete: Error deleting data from table ""MSAMuscle"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes a record from the database, based upon the value of the primary key(s).
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal strfldMSAMuscleCode As String)
    Try

      ' This procedure deletes a record from table [MSAMuscle].

      ' If the object corresponds to a record that is subtyped, the record must be deleted
      ' using the provided recordtype. For example an [Animals] record with 
      ' [AnimalType] = "Cat" must be deleted through the [Cats] database object.

      Dim strCommand As String = "DELETE FROM [MSAMuscle] WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"

      ' scConnection must already be open, because ExecuteNonQuery does not open it as the data
      ' adapter does. It must also have no pending transaction, since this command is given none.
      Using scCommand As New SqlCommand(strCommand, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSAMuscle.Delete: Error deleting data from table ""MSAMuscle"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Performs a DELETE FROM for a connection/params.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
    Try

      Dim strCommand As String
      Dim aspParam As SqlParameter
      Dim astrWhereClauses As New List(Of String)

      ' This procedure deletes data from table [MSAMuscle].

      If True Then
        ' If specific parameters were provided, generate WHERE clause and append to command string.

        strCommand = "DELETE FROM [MSAMuscle]"
        For Each aspParam In aspParams
          If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
          ' Must use = operator instead of LIKE, because LIKE does not work with Text/Memo fields.
          astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        Next
        ' With no parameters every row in the table is deleted.
        If astrWhereClauses.Count > 0 Then strCommand &= " WHERE " & Join(astrWhereClauses.ToArray, " AND ")

        ' scConnection must be open and must have no pending transaction, because the command gets
        ' no transaction.
        Using scCommand As New SqlCommand(strCommand, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          scCommand.ExecuteNonQuery()
        End Using
      End If

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSAMuscle.Delete: Error deleting data from table ""MSAMuscle"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes a record from the database, based upon the value of the primary key(s).
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldMSAMuscleCode As String)
    Try

      ' This procedure deletes a record from table [MSAMuscle].

      ' If the object corresponds to a record that is subtyped, the record must be deleted
      ' using the provided recordtype. For example an [Animals] record with 
      ' [AnimalType] = "Cat" must be deleted through the [Cats] database object.

      Dim strCommand As String = "DELETE FROM [MSAMuscle] WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"

      ' scConnection must be open. If it has a pending transaction, stTransaction must be that
      ' transaction.
      Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
        scCommand.ExecuteNonQuery()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSAMuscle.Delete: Error deleting data from table ""MSAMuscle"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Performs a DELETE FROM for a connection/transaction/params.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
    Try

      Dim strCommand As String
      Dim aspParam As SqlParameter
      Dim astrWhereClauses As New List(Of String)

      ' This procedure deletes data from table [MSAMuscle].

      If True Then
        ' If specific parameters were provided, generate WHERE clause and append to command string.

        strCommand = "DELETE FROM [MSAMuscle]"
        For Each aspParam In aspParams
          If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
          ' Must use = operator instead of LIKE, because LIKE does not work with Text/Memo fields.
          astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        Next
        ' With no parameters every row in the table is deleted, within stTransaction if one is
        ' given.
        If astrWhereClauses.Count > 0 Then strCommand &= " WHERE " & Join(astrWhereClauses.ToArray, " AND ")

        Using scCommand As New SqlCommand(strCommand, scConnection, stTransaction)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.AddRange(aspParams)
          scCommand.ExecuteNonQuery()
        End Using
      End If

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSAMuscle.Delete: Error deleting data from table ""MSAMuscle"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region " Lookup Methods "

  ''' <summary>
  ''' Returns a clsDrMSAMuscle object from a clsDtMSAMuscle table, WHERE field = value (with a parameter).
  ''' </summary>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbMSAMuscle.clsDtMSAMuscle, ByVal ParamArray aspParams As SqlParameter()) As clsDbMSAMuscle.clsDrMSAMuscle
    Dim strSelectedRows As String
    Dim objReturnRows As clsDbMSAMuscle.clsDrMSAMuscle()
    Dim aspParam As SqlParameter
    Dim astrWhereClauses As New List(Of String)

    Try

      ' This function selects data from the passed clsDbMSAMuscle.clsDtMSAMuscle object based on the specified parameters.

      ' Step 1: Convert SqlParam array into a SELECT..WHERE filter compatible with the DataTable.Select method.

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        ' This builds a DataTable.Select filter, not SQL. The name after "@" is used as the
        ' column, and the value is written into the filter text. String is tested before
        ' IsNumeric, so text such as "123" stays a quoted comparison. Quotes are doubled, so
        ' "O'Neil" becomes fldMSAMuscleCode = 'O''Neil'. Numbers use the invariant culture, so 1.5
        ' is written as 1.5 and never as 1,5 under a comma-decimal culture.
        If TypeOf aspParam.Value Is String Then
          ' Text field.
          astrWhereClauses.Add(aspParam.ParameterName.Substring(1) & " = '" & CStr(aspParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf aspParam.Value Is Boolean Then
          ' Boolean field.
          astrWhereClauses.Add(aspParam.ParameterName.Substring(1) & " = " & CStr(CBool(aspParam.Value)))
        ElseIf TypeOf aspParam.Value Is Date Then
          ' Date field.
          astrWhereClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
        ElseIf IsNumeric(aspParam.Value) Then
          ' Numeric field.
          astrWhereClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
        ElseIf TypeOf aspParam.Value Is System.Guid Then
          ' GUID field.
          astrWhereClauses.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString & "'")
        Else
          ' A DBNull value reaches this branch, and a Nothing value fails on GetType. Either way
          ' the caller gets an ApplicationException from the catch below.
          Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
        End If
      Next

      ' Step 2: Query current rows using Select method.

      strSelectedRows = String.Join(" AND ", astrWhereClauses.ToArray)
      ' With no parameters the filter is an empty string, and Select returns every row in the
      ' table.
      objReturnRows = CType(dtTable.Select(strSelectedRows), clsDbMSAMuscle.clsDrMSAMuscle())
      If objReturnRows Is Nothing OrElse objReturnRows.Length = 0 Then
        Return Nothing
      Else
        ' Only the first matching row is returned and any others are ignored. No match returns
        ' Nothing rather than throwing.
        Return objReturnRows(0)
      End If

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSAMuscle.LookupDataRowFromTable: Error filtering data in table ""MSAMuscle"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns a new clsDtMSAMuscle object with clsDrMSAMuscle objects, WHERE field = value (with a parameter).
  ''' </summary>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDbMSAMuscle.clsDtMSAMuscle, ByVal ParamArray aspParams As SqlParameter()) As clsDbMSAMuscle.clsDtMSAMuscle
    Dim astrWhereClauses As New List(Of String)
    Dim aspParam As SqlParameter
    Dim objReturnRows As clsDbMSAMuscle.clsDrMSAMuscle()
    Dim objReturnRow As clsDbMSAMuscle.clsDrMSAMuscle
    Dim objReturnTable As clsDbMSAMuscle.clsDtMSAMuscle

    Try
      objReturnTable = New clsDbMSAMuscle.clsDtMSAMuscle

      ' This function selects data from the passed clsDbMSAMuscle.clsDtMSAMuscle object based on the specified parameters.

      ' Step 1: Convert SqlParam array into a SELECT..WHERE filter compatible with the DataTable.Select method.

      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        ' The filter is built by the same rules as in LookupDataRowFromTable.
        If TypeOf aspParam.Value Is String Then
          ' Text field.
          astrWhereClauses.Add(aspParam.ParameterName.Substring(1) & " = '" & CStr(aspParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf aspParam.Value Is Boolean Then
          ' Boolean field.
          astrWhereClauses.Add(aspParam.ParameterName.Substring(1) & " = " & CStr(CBool(aspParam.Value)))
        ElseIf TypeOf aspParam.Value Is Date Then
          ' Date field.
          astrWhereClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
        ElseIf IsNumeric(aspParam.Value) Then
          ' Numeric field.
          astrWhereClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
        ElseIf TypeOf aspParam.Value Is System.Guid Then
          ' GUID field.
          astrWhereClauses.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString & "'")
        Else
          Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
        End If
      Next

      ' Step 2: Query current rows using Select method.

      objReturnRows = CType(dtTable.Select(String.Join(" AND ", astrWhereClauses.ToArray)), clsDbMSAMuscle.clsDrMSAMuscle())
      ' ImportRow copies each row, with its values and RowState, into the new table, so edits to
      ' the result do not touch dtTable. No match gives an empty table, not Nothing.
      If objReturnRows IsNot Nothing Then
        For Each objReturnRow In objReturnRows
          objReturnTable.ImportRow(objReturnRow)
        Next
      End If

    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSAMuscle.LookupDataTableFromTable: Error filtering data in table ""MSAMuscle"": " & ex.Message, ex)
    End Try

    Return objReturnTable

  End Function

#End Region

#Region " Parameter Creation Methods "

  ''' <summary>
  ''' Create a parameter for the [fldMSAMuscleCode] field.
  ''' </summary>
  Friend Shared Function ParamfldMSAMuscleCode(ByVal strfldMSAMuscleCode As String) As SqlParameter
    ' The parameter name matches the column name, which the Fill and Delete builders need to
    ' produce "[fldMSAMuscleCode] = @fldMSAMuscleCode".
    Return New SqlParameter() With { _
        .ParameterName = "@fldMSAMuscleCode", _
        .SqlDbType = SqlDbType.VarChar, _
        .Value = strfldMSAMuscleCode}
  End Function

  ''' <summary>
  ''' Create a parameter for the [fldMSAMuscleCode] field, using the LIKE operator.
  ''' </summary>
  Friend Shared Function LikeParamfldMSAMuscleCode(ByVal strfldMSAMuscleCode As String) As SqlParameter
    ' This wraps the code in % for a contains-match and turns each literal %, _ or [ into [%],
    ' [_] or [[] so it matches as a character. For example, "A%1" becomes "%A[%]1%". A Nothing
    ' argument throws on Replace. Use it with FillLike or FillLikeSort, because Fill compares the
    ' % signs literally.
    Return New SqlParameter() With { _
        .ParameterName = "@fldMSAMuscleCode", _
        .SqlDbType = SqlDbType.VarChar, _
        .Value = "%" & EscapeLikeWildcards(strfldMSAMuscleCode) & "%"}
  End Function

  ''' <summary>
  ''' Create a parameter for the [fldMSAMuscleHAMNo] field.
  ''' </summary>
  Friend Shared Function ParamfldMSAMuscleHAMNo(ByVal intfldMSAMuscleHAMNo As Int32) As SqlParameter
    ' The value is an Int32, so FillLike and FillLikeSort compare it with = rather than LIKE.
    Return New SqlParameter() With { _
        .ParameterName = "@fldMSAMuscleHAMNo", _
        .SqlDbType = SqlDbType.Int, _
        .Value = intfldMSAMuscleHAMNo}
  End Function

#End Region

End Class
