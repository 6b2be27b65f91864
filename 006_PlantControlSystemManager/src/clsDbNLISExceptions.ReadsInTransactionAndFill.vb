Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbNLISExceptions

#Region "Public Subs & Functions"

#Region "Get Data Table"

  ''' <summary>
  ''' Fill and return a typed data table for the NLISExceptions table.
  ''' </summary>
  ''' <param name="strOrderBy">Columns to sort by.</param>
  ''' <param name="scConnection">Active SQL server connection.</param>
  ''' <param name="stTransaction">Active SQL server transaction.</param>
  ''' <param name="lngfldNLISExceptionID">Primary key</param>
  ''' <returns>Typed data table.</returns>
  Friend Shared Function GetDataTableSort _
    (ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal lngfldNLISExceptionID As Int64) _
               As clsDbNLISExceptions.clsDtNLISExceptions

    ' strOrderBy is appended verbatim after ORDER BY and must be a valid sort list such as
    ' "[fldNLISExceptionDate] DESC".
    Try

      ' Initialse sql string.
      Dim strSQL As String = "SELECT " & _
                             "[fldNLISExceptionID], " & _
                             "[fldNLISExceptionType], " & _
                             "[fldNLISExceptionNLISID], " & _
                             "[fldNLISExceptionRFID], " & _
                             "[fldNLISExceptionStatusCode], " & _
                             "[fldNLISExceptionProgramCode], " & _
                             "[fldNLISExceptionDate] " & _
                             "FROM [NLISExceptions] " & _
                             "WHERE " & _
                             "[fldNLISExceptionID] = @fldNLISExceptionID " & _
                             "ORDER BY " & OrderByTerm(strOrderBy)

      ' Initialse Select command.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        ' Make sure command doesn't timeout before large tables have been filled.
        scCommand.CommandTimeout = 30

        ' Add parameters to the parameters collection of 
        ' the select command.
        scCommand.Parameters.AddWithValue _
          (parameterName:="@fldNLISExceptionID", _
           value:=lngfldNLISExceptionID)

        ' Initialise DataAdapter.
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          ' Instantiate a new data table object.
          GetDataTableSort = New clsDbNLISExceptions.clsDtNLISExceptions()

          ' Fill table.
          sdaDataAdapter.Fill(dataTable:=GetDataTableSort)

        End Using

      End Using

    Catch threadEx As Threading.ThreadAbortException

      ' This type of exception is ok, do nothing, just prevents 
      ' it getting picked up by the generic exception below.
      Throw

    Catch ex As Exception

      ' Pass the exception back to the calling routine.
      Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: " & _
                                     "Error retrieving data from table " & _
                                     """NLISExceptions"": " & _
                                     ex.Message, _
                                     ex)

    End Try

  End Function

#End Region

#Region "Get Data Set"

  ''' <summary>
  ''' Fill and return a typed data set for the entire NLISExceptions table.
  ''' </summary>
  ''' <param name="scConnection">Active SQL server connection.</param>
  ''' <param name="stTransaction">Active SQL server transaction.</param>
  ''' <returns>Typed data set.</returns>
  Friend Shared Function GetDataSet _
              (ByVal scConnection As SqlConnection, _
               ByVal stTransaction As SqlTransaction) _
               As clsDsNLISExceptions

    ' This applies to every method taking scConnection. If the connection has a pending local
    ' transaction, stTransaction must be that transaction, or SqlClient refuses to run the
    ' command.
    Try

      ' Initialse sql string.
      Dim strSQL As String = "SELECT " & _
                             "[fldNLISExceptionID], " & _
                             "[fldNLISExceptionType], " & _
                             "[fldNLISExceptionNLISID], " & _
                             "[fldNLISExceptionRFID], " & _
                             "[fldNLISExceptionStatusCode], " & _
                             "[fldNLISExceptionProgramCode], " & _
                             "[fldNLISExceptionDate] " & _
                             "FROM [NLISExceptions]"

      ' Initialse Select command.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        ' Make sure command doesn't timeout before large tables have been filled.
        scCommand.CommandTimeout = 30

        ' Initialise DataAdapter.
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          ' Instantiate a new data set object.
          GetDataSet = New clsDsNLISExceptions()

          ' Fill data set with data. Providing a name for the data table
          ' means you can refer to it later by using its name, rather than 0-based index.
          sdaDataAdapter.Fill(dataSet:=GetDataSet, srcTable:="NLISExceptions")

        End Using

      End Using

    Catch threadEx As Threading.ThreadAbortException

      ' This type of exception is ok, do nothing, just prevents 
      ' it getting picked up by the generic exception below.
      Throw

    Catch ex As Exception

      ' Pass the exception back to the calling routine.
      Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: " & _
                                     "Error retrieving data from table " & _
                                     """NLISExceptions"": " & _
                                     ex.Message, _
                                     ex)

    End Try

  End Function

  ''' <summary>
  ''' Fill and return a typed data set for the entire 
  ''' NLISExceptions table - with sorting capabilities.
  ''' </summary>
  ''' <param name="strOrderBy">Columns to sort by.</param>
  ''' <param name="scConnection">Active SQL server connection.</param>
  ''' <param name="stTransaction">Active SQL server transaction.</param>
  ''' <returns>Typed data set.</returns>
  Friend Shared Function GetDataSetSort _
              (ByVal strOrderBy As String, _
               ByVal scConnection As SqlConnection, _
               ByVal stTransaction As SqlTransaction) _
               As clsDsNLISExceptions

    ' This returns the whole table with no filter. Only the row order is controlled, and it comes
    ' from strOrderBy, which goes into the SQL text verbatim.
    Try

      ' Initialse sql string.
      Dim strSQL As String = "SELECT " & _
                             "[fldNLISExceptionID], " & _
                             "[fldNLISExceptionType], " & _
                             "[fldNLISExceptionNLISID], " & _
                             "[fldNLISExceptionRFID], " & _
                             "[fldNLISExceptionStatusCode], " & _
                             "[fldNLISExceptionProgramCode], " & _
                             "[fldNLISExceptionDate] " & _
                             "FROM [NLISExceptions] " & _
                             "ORDER BY " & OrderByTerm(strOrderBy)

      ' Initialse Select command.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        ' Make sure command doesn't timeout before large tables have been filled.
        scCommand.CommandTimeout = 30

        ' Initialise DataAdapter.
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          ' Instantiate a new data set object.
          GetDataSetSort = New clsDsNLISExceptions()

          ' Fill data set with data. Providing a name for the data table
          ' means you can refer to it later by using its name, rather than 0-based index.
          sdaDataAdapter.Fill(dataSet:=GetDataSetSort, srcTable:="NLISExceptions")

        End Using

      End Using

    Catch threadEx As Threading.ThreadAbortException

      ' This type of exception is ok, do nothing, just prevents 
      ' it getting picked up by the generic exception below.
      Throw

    Catch ex As Exception

      ' Pass the exception back to the calling routine.
      Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: " & _
                                     "Error retrieving data from table " & _
                                     """NLISExceptions"": " & _
                                     ex.Message, _
                                     ex)

    End Try

  End Function

  ''' <summary>
  ''' Fill and return a typed data set for the NLISExceptions table.
  ''' </summary>
  ''' <param name="scConnection">Active SQL server connection.</param>
  ''' <param name="stTransaction">Active SQL server transaction.</param>
  ''' <param name="aspParams">Comma delineated list of parameters 
  ''' which may (or may not) filter the data.</param>
  ''' <returns>Typed data set.</returns>
  Friend Shared Function GetDataSet _
            (ByVal scConnection As SqlConnection, _
             ByVal stTransaction As SqlTransaction, _
             ByVal ParamArray aspParams As SqlParameter()) _
               As clsDsNLISExceptions

    ' Each parameter name is also the column name. "@fldNLISExceptionType" becomes
    ' "[fldNLISExceptionType] = @fldNLISExceptionType", and two parameters give "WHERE [a] = @a
    ' AND [b] = @b".
    Try

      ' Dynamic SQL for 0-n WHERE clause conditions.
      Dim lstWhereClauseConditions As List(Of String) = _
        New List(Of String)()

      ' Base expression only.
      Dim strSQL As String = "SELECT " & _
                             "[fldNLISExceptionID], " & _
                             "[fldNLISExceptionType], " & _
                             "[fldNLISExceptionNLISID], " & _
                             "[fldNLISExceptionRFID], " & _
                             "[fldNLISExceptionStatusCode], " & _
                             "[fldNLISExceptionProgramCode], " & _
                             "[fldNLISExceptionDate] " & _
                             "FROM [NLISExceptions]"

      ' Build the where clause from the ARRAY of parameters that have values.
      for Each sptParameter As SqlParameter In aspParams

        ' Ensure leading @ in parameter name.
        if sptParameter.ParameterName.StartsWith("@") = false then _
          Throw New ApplicationException("Parameter name missing " & _
                                         "leading '@'. " & _
                                         "Parameter: " & _
                                         sptParameter.ParameterName)

        ' Add condition to collection.
        lstWhereClauseConditions.Add("[" & _
                                     sptParameter.ParameterName.Trim("@"c) & _
                                     "] = " & sptParameter.ParameterName)
      Next

      ' Is there at least one where clause condition to apply?
      if lstWhereClauseConditions.Count > 0 then

        ' Append the where clause to the SQL string.
        strSQL = strSQL & " WHERE " & Join(lstWhereClauseConditions.ToArray, " AND ")

      End If

      ' Initialse Select command.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        ' Make sure command doesn't timeout before large tables have been filled.
        scCommand.CommandTimeout = 30

        ' Add parameters to the parameters collection of the select command.
        scCommand.Parameters.AddRange(aspParams)

        ' Initialise DataAdapter.
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          ' Instantiate a new data set object.
          GetDataSet = New clsDsNLISExceptions()

          ' Fill data set with data. Providing a name for the data table
          ' means you can refer to it later by using its name, rather than 0-based index.
          sdaDataAdapter.Fill(dataSet:=GetDataSet, srcTable:="NLISExceptions")

        End Using

      End Using

    Catch threadEx As Threading.ThreadAbortException

      ' This type of exception is ok, do nothing, just prevents 
      ' it getting picked up by the generic exception below.
      Throw

    Catch ex As Exception

      ' Pass the exception back to the calling routine.
      Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: " & _
                                     "Error retrieving data from table " & _
                                     """NLISExceptions"": " & _
                                     ex.Message, _
                                     ex)

    End Try

  End Function

  ''' <summary>
  ''' Fill and return a typed data set for the NLISExceptions table 
  ''' - with sorting capabilities.
  ''' </summary>
  ''' <param name="strOrderBy">Columns to sort by.</param>
  ''' <param name="scConnection">Active SQL server connection.</param>
  ''' <param name="stTransaction">Active SQL server transaction.</param>
  ''' <param name="aspParams">Comma delineated list of parameters which may 
  ''' (or may not) filter the data.</param>
  ''' <returns>Typed data set.</returns>
  Friend Shared Function GetDataSetSort _
              (ByVal strOrderBy As String, _
               ByVal scConnection As SqlConnection, _
               ByVal stTransaction As SqlTransaction, _
               ByVal ParamArray aspParams As SqlParameter()) _
               As clsDsNLISExceptions

    ' This is the same equality filter as the parameter version of GetDataSet, followed by the
    ' sort. The WHERE clause is built before ORDER BY is appended, because SQL requires that
    ' order.
    Try

      ' Dynamic SQL for 0-n WHERE clause conditions.
      Dim lstWhereClauseConditions As List(Of String) = _
        New List(Of String)()

      ' Base expression only.
      Dim strSQL As String = "SELECT " & _
                             "[fldNLISExceptionID], " & _
                             "[fldNLISExceptionType], " & _
                             "[fldNLISExceptionNLISID], " & _
                             "[fldNLISExceptionRFID], " & _
                             "[fldNLISExceptionStatusCode], " & _
                             "[fldNLISExceptionProgramCode], " & _
                             "[fldNLISExceptionDate] " & _
                             "FROM [NLISExceptions]"

      ' Build the where clause from the ARRAY of parameters that have values.
      for Each sptParameter As SqlParameter In aspParams

        ' Ensure leading @ in parameter name.
        if sptParameter.ParameterName.StartsWith("@") = false then _
          Throw New ApplicationException("Parameter name missing " & _
                                         "leading '@'. " & _
                                         "Parameter: " & _
                                         sptParameter.ParameterName)

        ' Add condition to collection.
        lstWhereClauseConditions.Add("[" & _
                                     sptParameter.ParameterName.Trim("@"c) & _
                                     "] = " & sptParameter.ParameterName)
      Next

      ' Is there at least one where clause condition to apply?
      if lstWhereClauseConditions.Count > 0 then

        ' Append the where clause to the SQL string.
        strSQL = strSQL & " WHERE " & Join(lstWhereClauseConditions.ToArray, " AND ")
      End If

      ' Add order by clause to SQL string.
      strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

      ' Initialse Select command
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        ' Make sure command doesn't timeout before large tables have been filled.
        scCommand.CommandTimeout = 30

        ' Add parameters to the parameters collection of the select command.
        scCommand.Parameters.AddRange(aspParams)

        ' Initialse DataAdapter.
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          ' Instantiate a new data set object.
          GetDataSetSort = New clsDsNLISExceptions()

          ' Fill data set with data. Providing a name for the data table
          ' means you can refer to it later by using its name, rather than 0-based index.
          sdaDataAdapter.Fill(dataSet:=GetDataSetSort, srcTable:="NLISExceptions")

        End Using

      End Using

    Catch threadEx As Threading.ThreadAbortException

      ' This type of exception is ok, do nothing, just prevents 
      ' it getting picked up by the generic exception below.
      Throw

    Catch ex As Exception

      ' Pass the exception back to the calling routine.
      Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: " & _
                                     "Error retrieving data from table " & _
                                     """NLISExceptions"": " & _
                                     ex.Message, _
                                     ex)

    End Try

  End Function

  ''' <summary>
  ''' Fill and return a typed data set for the NLISExceptions table 
  ''' - text, between, open start character.
  ''' </summary>
  ''' <param name="scConnection">Active SQL server connection.</param>
  ''' <param name="stTransaction">SqlServer transaction</param>
  ''' <param name="aspParams">Comma delineated list of parameters 
  ''' which may (or may not) filter the data.</param>
  ''' <returns>Typed data set.</returns>
  Friend Shared Function GetDataSetLike _
              (ByVal scConnection As SqlConnection, _
               ByVal stTransaction As SqlTransaction, _
               ByVal ParamArray aspParams As SqlParameter()) _
               As clsDsNLISExceptions

    ' String values are compared with LIKE, but no wildcards are added here, so the caller's value
    ' carries the whole pattern.
    Try

      ' Dynamic SQL for 0-n WHERE clause conditions.
      Dim lstWhereClauseConditions As List(Of String) = _
        New List(Of String)()

      ' Base expression only.
      Dim strSQL As String = "SELECT " & _
                             "[fldNLISExceptionID], " & _
                             "[fldNLISExceptionType], " & _
                             "[fldNLISExceptionNLISID], " & _
                             "[fldNLISExceptionRFID], " & _
                             "[fldNLISExceptionStatusCode], " & _
                             "[fldNLISExceptionProgramCode], " & _
                             "[fldNLISExceptionDate] " & _
                             "FROM [NLISExceptions]"

      ' Build the where clause from the ARRAY of parameters that have values.
      ' Special logic for strings because for these, the user requires "like ?+string+?".  
      for Each sptParameter As SqlParameter In aspParams

        ' Ensure leading @ in parameter name.
        if sptParameter.ParameterName.StartsWith("@") = false then _
          Throw New ApplicationException("Parameter name missing " & _
                                         "leading '@'. " & _
                                         "Parameter: " & sptParameter.ParameterName)

        ' Special logic for strings.
        If TypeOf (sptParameter.Value) Is String Then

          ' Use 'like ?+string+?'.
          lstWhereClauseConditions.Add("[" & _
                                       sptParameter.ParameterName.Trim("@"c) & _
                                       "] LIKE " & sptParameter.ParameterName)

        Else

          ' For all other data types, use equality condition.
          lstWhereClauseConditions.Add("[" & _
                                       sptParameter.ParameterName.Trim("@"c) & _
                                       "] = " & sptParameter.ParameterName)
        End If

      Next

      ' Is there at least one where clause condition to apply?
      if lstWhereClauseConditions.Count > 0 then

        ' Append the where clause to the SQL string.
        strSQL = strSQL & " WHERE " & Join(lstWhereClauseConditions.ToArray, " AND ")
      End If

      ' Initialse Select command
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        ' Make sure command doesn't timeout before large tables have been filled.
        scCommand.CommandTimeout = 30

        ' Add parameters to the parameters collection of the select command.
        scCommand.Parameters.AddRange(aspParams)

        ' Initialse DataAdapter.
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          ' Instantiate a new data set object.
          GetDataSetLike = New clsDsNLISExceptions()

          ' Fill data set with data. Providing a name for the data table
          ' means you can refer to it later by using its name, rather than 0-based index.
          sdaDataAdapter.Fill(dataSet:=GetDataSetLike, srcTable:="NLISExceptions")

        End Using

      End Using

    Catch threadEx As Threading.ThreadAbortException

      ' This type of exception is ok, do nothing, just prevents 
      ' it getting picked up by the generic exception below.
      Throw

    Catch ex As Exception

      ' Pass the exception back to the calling routine.
      Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: " & _
                                     "Error retrieving data from table " & _
                                     """NLISExceptions"": " & _
                                     ex.Message, _
                                     ex)
    End Try

  End Function

  ''' <summary>
  ''' Fill and return a typed data set for the NLISExceptions table 
  ''' - text, between, open start character - with sorting capabilities.
  ''' </summary>
  ''' <param name="strOrderBy">Columns to sort by.</param>
  ''' <param name="scConnection">Active SQL server connection.</param>
  ''' <param name="stTransaction">Active SQL server transaction.</param>
  ''' <param name="aspParams">Comma delineated list of parameters 
  ''' which may (or may not) filter the data.</param>
  ''' <returns>Typed data set.</returns>
  Friend Shared Function GetDataSetLikeSort _
              (ByVal strOrderBy As String, _
               ByVal scConnection As SqlConnection, _
               ByVal stTransaction As SqlTransaction, _
               ByVal ParamArray aspParams As SqlParameter()) _
               As clsDsNLISExceptions

    ' This builds the same LIKE/equality conditions as GetDataSetLike, with the caller's value
    ' supplying any wildcards. The ORDER BY is appended after the WHERE clause, because SQL
    ' requires that order.
    Try

      ' Dynamic SQL for 0-n WHERE clause conditions.
      Dim lstWhereClauseConditions As List(Of String) = _
        New List(Of String)()

      ' Base expression only.
      Dim strSQL As String = "SELECT " & _
                             "[fldNLISExceptionID], " & _
                             "[fldNLISExceptionType], " & _
                             "[fldNLISExceptionNLISID], " & _
                             "[fldNLISExceptionRFID], " & _
                             "[fldNLISExceptionStatusCode], " & _
                             "[fldNLISExceptionProgramCode], " & _
                             "[fldNLISExceptionDate] " & _
                             "FROM [NLISExceptions]"

      ' Build the where clause from the ARRAY of parameters that have values.
      ' Special logic for strings because for these, the user requires "like ?+string+?".  
      for Each sptParameter As SqlParameter In aspParams

        ' Ensure leading @ in parameter name.
        if sptParameter.ParameterName.StartsWith("@") = false then _
          Throw New ApplicationException("Parameter name missing " & _
                                         "leading '@'. " & _
                                         "Parameter: " & sptParameter.ParameterName)

        ' Special logic for strings.
        If TypeOf (sptParameter.Value) Is String Then

          ' Use 'like ?+string+?'.
          lstWhereClauseConditions.Add("[" & _
                                      sptParameter.ParameterName.Trim("@"c) & _
                                      "] LIKE " & sptParameter.ParameterName)

        Else

          ' For all other data types, use equality condition.
          lstWhereClauseConditions.Add("[" & _
                                      sptParameter.ParameterName.Trim("@"c) & _
                                      "] = " & sptParameter.ParameterName)
        End If

      Next

      ' Is there at least one where clause condition to apply?
      if lstWhereClauseConditions.Count > 0 then

        ' Append the where clause to the SQL string.
        strSQL = strSQL & " WHERE " & Join(lstWhereClauseConditions.ToArray, " AND ")
      End If

      ' Add order by clause to SQL string.
      strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

      ' Initialse Select command.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        ' Make sure command doesn't timeout before large tables have been filled.
        scCommand.CommandTimeout = 30

        ' Add parameters to the parameters collection of the select command.
        scCommand.Parameters.AddRange(aspParams)

        ' Initialse DataAdapter.
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          ' Instantiate a new data set object.
          GetDataSetLikeSort = New clsDsNLISExceptions()

          ' Fill data set with data. Providing a name for the data table
          ' means you can refer to it later by using its name, rather than 0-based index.
          sdaDataAdapter.Fill(dataSet:=GetDataSetLikeSort, srcTable:="NLISExceptions")

        End Using

      End Using

    Catch threadEx As Threading.ThreadAbortException

      ' This type of exception is ok, do nothing, just prevents 
      ' it getting picked up by the generic exception below.
      Throw

    Catch ex As Exception

      ' Pass the exception back to the calling routine.
      Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: " & _
                                     "Error retrieving data from table " & _
                                     """NLISExceptions"": " & _
                                     ex.Message, _
                                     ex)
    End Try

  End Function

  ''' <summary>
  ''' This fills a typed data set with the rows whose fldNLISExceptionID equals the given value. It
  ''' runs the same query as the GetRecord overload that takes an ID, and returns the same result.
  ''' </summary>
  Friend Shared Function GetDataSet _
              (ByVal scConnection As SqlConnection, _
               ByVal stTransaction As SqlTransaction, _
               ByVal lngfldNLISExceptionID As Int64) _
               As clsDsNLISExceptions

    Try

      ' Initialse sql string.
      Dim strSQL As String = "SELECT " & _
                             "[fldNLISExceptionID], " & _
                             "[fldNLISExceptionType], " & _
                             "[fldNLISExceptionNLISID], " & _
                             "[fldNLISExceptionRFID], " & _
                             "[fldNLISExceptionStatusCode], " & _
                             "[fldNLISExceptionProgramCode], " & _
                             "[fldNLISExceptionDate] " & _
                             "FROM [NLISExceptions] " & _
                             "WHERE " & _
                             "[fldNLISExceptionID] = @fldNLISExceptionID"

      ' Initialse Select command.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        ' Make sure command doesn't timeout before large tables have been filled.
        scCommand.CommandTimeout = 30

        ' Add parameters to the parameters collection of 
        ' the select command.
        scCommand.Parameters.AddWithValue _
          (parameterName:="@fldNLISExceptionID", _
           value:=lngfldNLISExceptionID)

        ' Initialse DataAdapter.
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          ' Instantiate a new data set object.
          GetDataSet = New clsDsNLISExceptions()

          ' Fill data set with data. Providing a name for the data table
          ' means you can refer to it later by using its name, rather than 0-based index.
          sdaDataAdapter.Fill(dataSet:=GetDataSet, srcTable:="NLISExceptions")

        End Using

      End Using

    Catch threadEx As Threading.ThreadAbortException

      ' This type of exception is ok, do nothing, just prevents 
      ' it getting picked up by the generic exception below.
      Throw

    Catch ex As Exception

      ' Pass the exception back to the calling routine.
      Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: " & _
                                     "Error retrieving data from table " & _
                                     """NLISExceptions"": " & _
                                     ex.Message, _
                                     ex)

    End Try

  End Function

#End Region

#Region "Get Record"

  ''' <summary>
  ''' Fill and return a typed data set for the NLISExceptions table - single record.
  ''' </summary>
  ''' <param name="scConnection">Active SQL server connection.</param>
  ''' <param name="stTransaction">Active SQL server transaction.</param>
  ''' <param name="lngfldNLISExceptionID">Primary key</param>
  ''' <returns>Typed data set.</returns>
  Friend Shared Function GetRecord _
              (ByVal scConnection As SqlConnection, _
               ByVal stTransaction As SqlTransaction, _
               ByVal lngfldNLISExceptionID As Int64) _
              As clsDsNLISExceptions

    ' "Single record" holds only because the filter is on fldNLISExceptionID. Nothing in this
    ' method limits the row count, so a missing ID returns an empty table rather than Nothing or
    ' an error.
    Try

      ' Initialse sql string.
      Dim strSQL As String = "SELECT " & _
                             "[fldNLISExceptionID], " & _
                             "[fldNLISExceptionType], " & _
                             "[fldNLISExceptionNLISID], " & _
                             "[fldNLISExceptionRFID], " & _
                             "[fldNLISExceptionStatusCode], " & _
                             "[fldNLISExceptionProgramCode], " & _
                             "[fldNLISExceptionDate] " & _
                             "FROM [NLISExceptions] " & _
                             "WHERE " & _
                             "[fldNLISExceptionID] = @fldNLISExceptionID"

      ' Initialse Select command.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        ' Make sure command doesn't timeout before large tables have been filled.
        scCommand.CommandTimeout = 30

        ' Add parameters to the parameters collection of 
        ' the select command.
        scCommand.Parameters.AddWithValue _
          (parameterName:="@fldNLISExceptionID", _
           value:=lngfldNLISExceptionID)

        ' Initialse DataAdapter.
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          ' Instantiate a new data set object.
          GetRecord = New clsDsNLISExceptions()

          ' Fill data set with data. Providing a name for the data table
          ' means you can refer to it later by using its name, rather than 0-based index.
          sdaDataAdapter.Fill(dataSet:=GetRecord, srcTable:="NLISExceptions")

        End Using

      End Using

    Catch threadEx As Threading.ThreadAbortException

      ' This type of exception is ok, do nothing, just prevents 
      ' it getting picked up by the generic exception below.
      Throw

    Catch ex As Exception

      ' Pass the exception back to the calling routine.
      Throw New ApplicationException("clsDbNLISExceptions.GetRecord: " & _
                                     "Error retrieving data from table " & _
                                     """NLISExceptions"": " & _
                                     ex.Message, _
                                     ex)

    End Try

  End Function

  ''' <summary>
  ''' Fill and return a typed data set for the NLISExceptions table - single record.
  ''' </summary>
  ''' <param name="scConnection">Active SQL server connection.</param>
  ''' <param name="stTransaction">Active SQL server transaction.</param>
  ''' <param name="aspParams">Comma delineated list of parameters 
  ''' which may (or may not) filter the data.</param>
  ''' <returns>Typed data set.</returns>
  Friend Shared Function GetRecord _
              (ByVal scConnection As SqlConnection, _
               ByVal stTransaction As SqlTransaction, _
               ByVal ParamArray aspParams As SqlParameter()) _
              As clsDsNLISExceptions

    ' Despite the name, this builds exactly the same equality filter as the parameter version of
    ' GetDataSet. Nothing restricts the result to one row, so only a key-based filter yields at
    ' most one record.
    Try

      ' Dynamic SQL for 0-n WHERE clause conditions.
      Dim lstWhereClauseConditions As List(Of String) = _
        New List(Of String)()

      ' Base expression only.
      Dim strSQL As String = "SELECT " & _
                             "[fldNLISExceptionID], " & _
                             "[fldNLISExceptionType], " & _
                             "[fldNLISExceptionNLISID], " & _
                             "[fldNLISExceptionRFID], " & _
                             "[fldNLISExceptionStatusCode], " & _
                             "[fldNLISExceptionProgramCode], " & _
                             "[fldNLISExceptionDate] " & _
                             "FROM [NLISExceptions]"

      ' Build the where clause from the ARRAY of parameters that have values.
      for Each sptParameter As SqlParameter In aspParams

        ' Ensure leading @ in parameter name.
        if sptParameter.ParameterName.StartsWith("@") = false then _
          Throw New ApplicationException("Parameter name missing " & _
                                         "leading '@'. " & _
                                         "Parameter: " & _
                                         sptParameter.ParameterName)

        ' Add condition to collection.
        lstWhereClauseConditions.Add("[" & _
                                     sptParameter.ParameterName.Trim("@"c) & _
                                     "] = " & sptParameter.ParameterName)
      Next

      ' Is there at least one where clause condition to apply?
      if lstWhereClauseConditions.Count > 0 then

        ' Append the where clause to the SQL string.
        strSQL = strSQL & " WHERE " & Join(lstWhereClauseConditions.ToArray, " AND ")
      End If

      ' Initialse Select command
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        ' Make sure command doesn't timeout before large tables have been filled.
        scCommand.CommandTimeout = 30

        ' Add parameters to the parameters collection of the select command.
        scCommand.Parameters.AddRange(aspParams)

        ' Initialse DataAdapter.
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          ' Instantiate a new data set object.
          GetRecord = New clsDsNLISExceptions()

          ' Fill data set with data. Providing a name for the data table
          ' means you can refer to it later by using its name, rather than 0-based index.
          sdaDataAdapter.Fill(dataSet:=GetRecord, srcTable:="NLISExceptions")

        End Using

      End Using

    Catch threadEx As Threading.ThreadAbortException

      ' This type of exception is ok, do nothing, just prevents 
      ' it getting picked up by the generic exception below.
      Throw

    Catch ex As Exception

      ' Pass the exception back to the calling routine.
      Throw New ApplicationException("clsDbNLISExceptions.GetRecord: " & _
                                     "Error retrieving data from table " & _
                                     """NLISExceptions"": " & _
                                     ex.Message, _
                                     ex)
    End Try

  End Function

  ''' <summary>
  ''' Fill and return a typed data set for the NLISExceptions table - single record.
  ''' </summary>
  ''' <param name="scConnection">Active SQL server connection.</param>
  ''' <param name="stTransaction">Active SQL Server transaction.</param>
  ''' <param name="aspParams">Comma delineated list of parameters 
  ''' which may (or may not) filter the data.</param>
  ''' <returns>Typed data set.</returns>
  Friend Shared Function GetRecordLike _
              (ByVal scConnection As SqlConnection, _
               ByVal stTransaction As SqlTransaction, _
               ByVal ParamArray aspParams As SqlParameter()) _
               As clsDsNLISExceptions

    ' This builds the same conditions as GetDataSetLike: strings use LIKE with the caller
    ' supplying any '%' or '_' wildcards, and other values use "=".
    Try

      ' Dynamic SQL for 0-n WHERE clause conditions.
      Dim lstWhereClauseConditions As List(Of String) = _
        New List(Of String)()

      ' Base expression only.
      Dim strSQL As String = "SELECT " & _
                             "[fldNLISExceptionID], " & _
                             "[fldNLISExceptionType], " & _
                             "[fldNLISExceptionNLISID], " & _
                             "[fldNLISExceptionRFID], " & _
                             "[fldNLISExceptionStatusCode], " & _
                             "[fldNLISExceptionProgramCode], " & _
                             "[fldNLISExceptionDate] " & _
                             "FROM [NLISExceptions]"

      ' Build the where clause from the ARRAY of parameters that have values.
      ' Special logic for strings because for these, the user requires "like ?+string+?".  
      for Each sptParameter As SqlParameter In aspParams

        ' Ensure leading @ in parameter name.
        if sptParameter.ParameterName.StartsWith("@") = false then _
          Throw New ApplicationException("Parameter name missing " & _
                                         "leading '@'. " & _
                                         "Parameter: " & sptParameter.ParameterName)

        ' Special logic for strings.
        If TypeOf (sptParameter.Value) Is String Then

          ' Use 'like ?+string+?'.
          lstWhereClauseConditions.Add("[" & _
                                       sptParameter.ParameterName.Trim("@"c) & _
                                       "] LIKE " & sptParameter.ParameterName)

        Else

          ' For all other data types, use equality condition.
          lstWhereClauseConditions.Add("[" & _
                                       sptParameter.ParameterName.Trim("@"c) & _
                                       "] = " & sptParameter.ParameterName)
        End If

      Next

      ' Is there at least one where clause condition to apply?
      if lstWhereClauseConditions.Count > 0 then

        ' Append the where clause to the SQL string.
        strSQL = strSQL & " WHERE " & Join(lstWhereClauseConditions.ToArray, " AND ")
      End If

      ' Initialse Select command.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        ' Make sure command doesn't timeout before large tables have been filled.
        scCommand.CommandTimeout = 30

        ' Add parameters to the parameters collection of the select command.
        scCommand.Parameters.AddRange(aspParams)

        ' Initialse DataAdapter.
        Using sdaDataAdapter As New SqlDataAdapter(scCommand)

          ' Instantiate a new data set object.
          GetRecordLike = New clsDsNLISExceptions()

          ' Fill data set with data. Providing a name for the data table
          ' means you can refer to it later by using its name, rather than 0-based index.
          sdaDataAdapter.Fill(dataSet:=GetRecordLike, srcTable:="NLISExceptions")

        End Using

      End Using

    Catch threadEx As Threading.ThreadAbortException

      ' This type of exception is ok, do nothing, just prevents 
      ' it getting picked up by the generic exception below.
      Throw

    Catch ex As Exception

      ' Pass the exception back to the calling routine.
      Throw New ApplicationException("clsDbNLISExceptions.GetRecord: " & _
                                     "Error retrieving data from table " & _
                                     """NLISExceptions"": " & _
                                     ex.Message, _
                                     ex)

    End Try

  End Function

#End Region

#Region "Fill"

  ''' <summary>
  ''' Fill a typed data set for the entire NLISExceptions table.
  ''' </summary>
  ''' <param name="dsDataSet">Typed data set.</param>
  ''' <remarks>
  ''' Does not fill data set's schema (i.e. also need to call FillSchema...).
  ''' </remarks>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

    ' This opens its own connection from modGlobals.Connection.PcsConnectionString, so the query
    ' always runs outside any transaction the caller holds.
    Try

      ' Initialse sql string.
      Dim strSQL As String = "SELECT " & _
                             "[fldNLISExceptionID], " & _
                             "[fldNLISExceptionType], " & _
                             "[fldNLISExceptionNLISID], " & _
                             "[fldNLISExceptionRFID], " & _
                             "[fldNLISExceptionStatusCode], " & _
                             "[fldNLISExceptionProgramCode], " & _
                             "[fldNLISExceptionDate] " & _
                             "FROM [NLISExceptions]"

      ' Initialse connection, command and dataadapter objects within using blocks
      ' so they will be disposed automatically.
      ' Initialse connection.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

        ' Open connection.
        scConnection.Open()

        ' Initialse Select command
        Using scCommand As New SqlCommand(strSQL, scConnection)

          ' Make sure command doesn't timeout before large tables have been filled.
          scCommand.CommandTimeout = 30

          ' Initialse DataAdapter.
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)

            ' Fill data set with data. Providing a name for the data table
            ' means you can refer to it later by using its name, rather than 0-based index.
            sdaDataAdapter.Fill(dataSet:=dsDataSet, srcTable:="NLISExceptions")

          End Using

        End Using

        ' Close connection.
        scConnection.Close()

      End Using

    Catch threadEx As Threading.ThreadAbortException

      ' This type of exception is ok, do nothing, just prevents 
      ' it getting picked up by the generic exception below.
      Throw

    Catch ex As Exception

      ' Pass the exception back to the calling routine.
      Throw New ApplicationException("clsDbNLISExceptions.Fill: " & _
                                     "Error retrieving data from table " & _
                                     """NLISExceptions"": " & _
                                     ex.Message, _
                                     ex)
    End Try

  End Sub

  ''' <summary>
  ''' Fill a typed data set for the entire NLISExceptions table 
  ''' - with sorting capabilities.
  ''' </summary>
  ''' <param name="dsDataSet">Typed data set.</param>
  ''' <param name="strOrderBy">Columns to sort by.</param>
  ''' <remarks>
  ''' Does not fill data set's schema (i.e. also need to call FillSchema...).
  ''' </remarks>
  Friend Shared Sub FillSort _
            (ByVal dsDataSet As DataSet, _
             ByVal strOrderBy As String)

    ' This has the same own-connection and fill rules as Fill: no caller transaction, rows go into
    ' "NLISExceptions", and rows are appended unless a primary key allows refresh.
    Try

      ' Initialse sql string.
      Dim strSQL As String = "SELECT " & _
                             "[fldNLISExceptionID], " & _
                             "[fldNLISExceptionType], " & _
                             "[fldNLISExceptionNLISID], " & _
                             "[fldNLISExceptionRFID], " & _
                             "[fldNLISExceptionStatusCode], " & _
                             "[fldNLISExceptionProgramCode], " & _
                             "[fldNLISExceptionDate] " & _
                             "FROM [NLISExceptions] " & _
                             "ORDER BY " & OrderByTerm(strOrderBy)

      ' Initialse connection, command and dataadapter objects within using blocks
      ' so they will be disposed automatically.
      ' Initialse connection.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

        ' Open connection
        scConnection.Open()

        ' Initialse Select command
        Using scCommand As New SqlCommand(strSQL, scConnection)

          ' Make sure command doesn't timeout before large tables have been filled.
          scCommand.CommandTimeout = 30

          ' Initialse DataAdapter
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)

            ' Fill data set with data. Providing a name for the data table
            ' means you can refer to it later by using its name, rather than 0-based index.
            sdaDataAdapter.Fill(dataSet:=dsDataSet, srcTable:="NLISExceptions")

          End Using

        End Using

        ' Close connection
        scConnection.Close()

      End Using

    Catch threadEx As Threading.ThreadAbortException

      ' This type of exception is ok, do nothing, just prevents 
      ' it getting picked up by the generic exception below.
      Throw

    Catch ex As Exception

      ' Pass the exception back to the calling routine.
      Throw New ApplicationException("clsDbNLISExceptions.Fill: " & _
                                     "Error retrieving data from table " & _
                                     """NLISExceptions"": " & _
                                     ex.Message, _
                                     ex)

    End Try

  End Sub

  ''' <summary>
  ''' Fill a typed data set for the NLISExceptions table.
  ''' </summary>
  ''' <param name="dsDataSet">Typed data set.</param>
  ''' <param name="aspParams">Comma delineated list of parameters 
  ''' which may (or may not) filter the data.</param>
  Friend Shared Sub Fill _
            (ByVal dsDataSet As DataSet, _
             ByVal ParamArray aspParams As SqlParameter())

    ' This applies the equality filter of the parameter version of GetDataSet, but runs on a fresh
    ' connection outside any caller transaction.
    Try

      ' Dynamic SQl for 0-n WHERE clause conditions.
      Dim lstWhereClauseConditions As _
        List(Of String) = New List(Of String)()

      ' Base expression only.
      Dim strSQL As String = "SELECT " & _
                             "[fldNLISExceptionID], " & _
                             "[fldNLISExceptionType], " & _
                             "[fldNLISExceptionNLISID], " & _
                             "[fldNLISExceptionRFID], " & _
                             "[fldNLISExceptionStatusCode], " & _
                             "[fldNLISExceptionProgramCode], " & _
                             "[fldNLISExceptionDate] " & _
                             "FROM [NLISExceptions]"

      ' Build the where clause from the ARRAY of parameters that have values.
      for Each sptParameter As SqlParameter In aspParams

        ' Ensure leading @ in parameter name.
        if sptParameter.ParameterName.StartsWith("@") = false then _
          Throw New ApplicationException("Parameter name missing " & _
                                         "leading '@'. " & _
                                         "Parameter: " & _
                                         sptParameter.ParameterName)

        ' Add condition to collection.
        lstWhereClauseConditions.Add("[" & _
                                     sptParameter.ParameterName.Trim("@"c) & _
                                     "] = " & sptParameter.ParameterName)
      Next

      ' Is there at least one where clauses condition to apply?
      if lstWhereClauseConditions.Count > 0 then

        ' Append the where clause to the SQL string.
        strSQL = strSQL & " WHERE " & Join(lstWhereClauseConditions.ToArray, " AND ")
      End If

      ' Initialse connection, command and dataadapter objects within using blocks
      ' so they will be disposed automatically.
      ' Initialse connection.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

        ' Open connection.
        scConnection.Open()

        ' Initialse Select command.
        Using scCommand As New SqlCommand(strSQL, scConnection)

          ' Make sure command doesn't timeout before large tables have been filled.
          scCommand.CommandTimeout = 30

          ' Add parameters to the parameters collection of the select command.
          scCommand.Parameters.AddRange(aspParams)

          ' Initialse DataAdapter.
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)

            ' Fill data set with data. Providing a name for the data table
            ' means you can refer to it later by using its name, rather than 0-based index.
            sdaDataAdapter.Fill(dataSet:=dsDataSet, srcTable:="NLISExceptions")

          End Using

        End Using

        ' Close connection.
        scConnection.Close()

      End Using

    Catch threadEx As Threading.ThreadAbortException

      ' This type of exception is ok, do nothing, just prevents 
      ' it getting picked up by the generic exception below
      Throw

    Catch ex As Exception

      ' Pass the exception back to the calling routine.
      Throw New ApplicationException("clsDbNLISExceptions.Fill: " & _
                                     "Error retrieving data from table " & _
                                     """NLISExceptions"": " & _
                                     ex.Message, _
                                     ex)
    End Try

  End Sub

  ''' <summary>
  ''' Fill a typed data set for the NLISExceptions table 
  ''' - with sorting capabilities.
  ''' </summary>
  ''' <param name="dsDataSet">Typed data set.</param>
  ''' <param name="strOrderBy">Columns to sort by.</param>
  ''' <param name="aspParams">Comma delineated list of parameters 
  ''' which may (or may not) filter the data.</param>
  Friend Shared Sub FillSort _
            (ByVal dsDataSet As DataSet, _
             ByVal strOrderBy As String, _
             ByVal ParamArray aspParams As SqlParameter())

    ' This applies the equality filter, then ORDER BY strOrderBy. The WHERE clause must be
    ' complete before the sort is appended, or the SQL is invalid.
    Try

      ' Dynamic SQL for 0-n WHERE clause conditions.
      Dim lstWhereClauseConditions As _
        List(Of String) = New List(Of String)()

      ' Base expression only.
      Dim strSQL As String = "SELECT " & _
                             "[fldNLISExceptionID], " & _
                             "[fldNLISExceptionType], " & _
                             "[fldNLISExceptionNLISID], " & _
                             "[fldNLISExceptionRFID], " & _
                             "[fldNLISExceptionStatusCode], " & _
                             "[fldNLISExceptionProgramCode], " & _
                             "[fldNLISExceptionDate] " & _
                             "FROM [NLISExceptions]"

      ' Build the where clause from the ARRAY of parameters that have values.
      for Each sptParameter As SqlParameter In aspParams

        ' Ensure leading @ in parameter name.
        if sptParameter.ParameterName.StartsWith("@") = false then _
          Throw New ApplicationException("Parameter name missing " & _
                                         "leading '@'. " & _
                                         "Parameter: " & _
                                         sptParameter.ParameterName)

        ' Add condition to collection.
        lstWhereClauseConditions.Add("[" & _
                                     sptParameter.ParameterName.Trim("@"c) & _
                                     "] = " & sptParameter.ParameterName)
      Next

      ' Is there at least one where clause condition to apply?
      if lstWhereClauseConditions.Count > 0 then

        ' Append the where clause to the SQL string.
        strSQL = strSQL & " WHERE " & Join(lstWhereClauseConditions.ToArray, " AND ")
      End If

      ' Add order by clause to SQL string.
      strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

      ' Initialse connection, command and dataadapter objects within using blocks
      ' so they will be disposed automatically.
      ' Initialse connection.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

        ' Open connection.
        scConnection.Open()

        ' Initialse Select command
        Using scCommand As New SqlCommand(strSQL, scConnection)

          ' Make sure command doesn't timeout before large tables have been filled.
          scCommand.CommandTimeout = 30

          ' Add parameters to the parameters collection of the select command
          scCommand.Parameters.AddRange(aspParams)

          ' Initialse DataAdapter.
          Using sdaDataAdapter As New SqlDataAdapter(scCommand)

            ' Fill data set with data. Providing a name for the data table
            ' means you can refer to it later by using its name, rather than 0-based index.
            sdaDataAdapter.Fill(dataSet:=dsDataSet, srcTable:="NLISExceptions")

          End Using

        End Using

        ' Close connection.
        scConnection.Close()

      End Using

    Catch threadEx As Threading.ThreadAbortException

      ' This type of exception is ok, do nothing, just prevents 
      ' it getting picked up by the generic exception below.
      Throw

    Catch ex As Exception

      ' Pass the exception back to the calling routine.
      Throw New ApplicationException("clsDbNLISExceptions.Fill: " & _
                                     "Error retrieving data from table " & _
                                     """NLISExceptions"": " & _
                                     ex.Message, _
                                     ex)
    End Try

  End Sub

#End Region

#End Region

End Class
