Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricingOther


#Region " Member Functions "

#Region " GetDataRow "

#Region " GetDataRow - All "

  ''' <summary>
  ''' This function returns a filled PricingOtherDataRow.
  ''' </summary>
  ''' <param name="scConnection">An open SQL Connection</param>
  ''' <param name="stTransaction">A Valid SQL Transaction or Nothing</param>
  ''' <returns>A filled PricingOtherDataRow or Nothing if the row was not found</returns>
  Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                    ByVal stTransaction As SqlClient.SqlTransaction _
                                    ) As clsDbPricingOther.clsDrPricingOther

    ' Stays Nothing only when PricingOther has no rows. Every failure throws instead, so Nothing
    ' always means "no record".
    Dim drPricingOther As clsDbPricingOther.clsDrPricingOther = Nothing

    Try

      Dim strSelect As String = "" & _
          "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] " & _
          "FROM [PricingOther]"

      ' SQL Server rejects a command that runs on a connection with a pending local transaction
      ' unless that transaction is passed here. Nothing is accepted when no transaction is open.
      Using SqlCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        ' The timeout is in seconds. A query that runs longer raises a SqlException, which reaches
        ' the caller wrapped in the ApplicationException below.
        SqlCommand.CommandTimeout = 30

        Using SqlAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

          Using dtPricingOther As New clsDbPricingOther.clsDtPricingOther()

            ' Fill opens a closed connection and closes it again afterwards. An already open
            ' connection is left open.
            SqlAdapter.Fill(dtPricingOther)

            If dtPricingOther.Rows.Count > 0 Then

              ' With no ORDER BY, SQL Server does not fix which row comes first, so with several
              ' records this can be any one of them. The row keeps its link to dtPricingOther
              ' after the Using block ends, because Dispose does not clear the table's rows.
              drPricingOther = dtPricingOther.Rows(0)

            End If

          End Using

        End Using

      End Using

    Catch Exp As System.Threading.ThreadAbortException

      ' This is rethrown unchanged so a thread abort is not turned into an ApplicationException
      ' like the other failures.
      Throw

    Catch Exp As Exception

      ' The message names the method and the table. The original exception is kept as
      ' InnerException, so SqlException details are found there.
      Throw New System.ApplicationException("clsDbPricingOther.GetDataRow: Error retrieving data from table ""PricingOther"": " & Exp.Message, Exp)

    End Try

    Return drPricingOther

  End Function

#End Region

#Region " GetDataRow - Params "

  ''' <summary>
  ''' This function returns a filled PricingOtherDataRow.
  ''' </summary>
  ''' <param name="aspParams">One or more SqlParameters separated by commas that specify the criteria to be used in finding rows to be returned. Syntax is column name = @parameter name.</param>
  ''' <returns>A Filled PricingOtherDataRow or Nothing if the row was not found.</returns>
  Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                    ) As clsDbPricingOther.clsDrPricingOther

    ' Returns the first matching row, or Nothing when none match. With no parameters it behaves
    ' like the overload above.
    Dim drPricingOther As clsDbPricingOther.clsDrPricingOther = Nothing

    Try

      Dim aryWhere As New System.Collections.Generic.List(Of String)
      Dim strSelect As String
      Dim SqlParameter As SqlParameter

      strSelect = "" & _
          "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] " & _
          "FROM [PricingOther]"

      ' Each parameter name doubles as a column name. For example, "@fldSpecieCode" becomes
      ' "[fldSpecieCode] = @fldSpecieCode", and two parameters are joined with AND.
      For Each SqlParameter In aspParams
        ' This check throws inside the Try, so the Catch below wraps it. The caller sees this
        ' message as the inner exception.
        If Not SqlParameter.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParameter.ParameterName)
        Else
          ' Trim removes '@' from both ends of the name. A name that matches no column of
          ' PricingOther is rejected only by SQL Server, when Fill runs.
          aryWhere.Add("[" & SqlParameter.ParameterName.Trim("@") & "] = " & SqlParameter.ParameterName)
        End If
      Next

      ' An empty ParamArray adds no WHERE clause, so every record qualifies.
      If aryWhere.Count > 0 Then
        strSelect &= " WHERE " & String.Join(" AND ", aryWhere.ToArray)
      End If

      Using SqlCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        SqlCommand.CommandTimeout = 30

        ' AddRange attaches the caller's own parameter objects to this command. ADO.NET rejects a
        ' SqlParameter that already belongs to another command's collection, so each call needs
        ' fresh parameter objects.
        SqlCommand.Parameters.AddRange(aspParams)

        Using SqlAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

          Using dtPricingOther As New clsDbPricingOther.clsDtPricingOther()

            SqlAdapter.Fill(dtPricingOther)

            If dtPricingOther.Rows.Count > 0 Then

              drPricingOther = dtPricingOther.Rows(0)

            End If

          End Using

        End Using

      End Using

    Catch Exp As System.Threading.ThreadAbortException

      Throw

    Catch Exp As Exception

      Throw New System.ApplicationException("clsDbPricingOther.GetDataRow: Error retrieving data from table ""PricingOther"": " & Exp.Message, Exp)

    End Try

    Return drPricingOther

  End Function

#End Region

#Region " GetDataRowLike "

  ''' <summary>
  ''' This function returns a filled PricingOtherDataRow.
  ''' </summary>
  ''' <param name="aspParams">One or more SqlParameters separated by commas that specify the criteria to be used in finding rows to be returned. Syntax for string parameters is column name LIKE @parameter name. Syntax for non-string parameters is column name = @parameter name.</param>
  ''' <returns>A Filled PricingOtherDataRow or Nothing if the row was not found.</returns>
  Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                    ) As clsDbPricingOther.clsDrPricingOther

    ' Same contract as GetDataRow with parameters, except that string values are matched with
    ' LIKE.
    Dim drPricingOther As clsDbPricingOther.clsDrPricingOther = Nothing

    Try

      Dim aryWhere As New System.Collections.Generic.List(Of String)
      Dim strSelect As String
      Dim SqlParameter As SqlParameter

      strSelect = "" & _
          "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] " & _
          "FROM [PricingOther]"

      For Each SqlParameter In aspParams
        If Not SqlParameter.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParameter.ParameterName)
        Else
          ' Only a String Value selects LIKE; numbers, booleans and DBNull.Value keep "=". For
          ' example, Value "AB%" matches every column value starting with "AB", while "AB" with no
          ' wildcard matches only "AB" itself.
          If TypeOf SqlParameter.Value Is String Then
            aryWhere.Add("[" & SqlParameter.ParameterName.Trim("@") & "] LIKE " & SqlParameter.ParameterName)
          Else
            ' A DBNull.Value compared with "=" matches no row under SQL Server's default
            ' ANSI_NULLS setting.
            aryWhere.Add("[" & SqlParameter.ParameterName.Trim("@") & "] = " & SqlParameter.ParameterName)
          End If
        End If
      Next

      If aryWhere.Count > 0 Then
        strSelect &= " WHERE " & String.Join(" AND ", aryWhere.ToArray)
      End If

      Using SqlCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        SqlCommand.CommandTimeout = 30

        SqlCommand.Parameters.AddRange(aspParams)

        Using SqlAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

          Using dtPricingOther As New clsDbPricingOther.clsDtPricingOther()

            SqlAdapter.Fill(dtPricingOther)

            If dtPricingOther.Rows.Count > 0 Then

              ' As in the other overloads, no ORDER BY is applied, so with several matches the row
              ' returned is not fixed.
              drPricingOther = dtPricingOther.Rows(0)

            End If

          End Using

        End Using

      End Using

    Catch Exp As System.Threading.ThreadAbortException

      Throw

    Catch Exp As Exception

      Throw New System.ApplicationException("clsDbPricingOther.GetDataRow: Error retrieving data from table ""PricingOther"": " & Exp.Message, Exp)

    End Try

    Return drPricingOther

  End Function

#End Region

#Region " GetDataRow - Key "

  ''' <summary>
  ''' This function returns a filled PricingOtherDataRow for the
  ''' requested PricingOther code.
  ''' </summary>
  ''' <param name="scConnection">An open SQL Connection</param>
  ''' <param name="stTransaction">A Valid SQL Transaction or Nothing</param>
  ''' <param name="strfldPricingOtherCode">Value of fldPricingOtherCode to match.</param>
  ''' <returns>A filled PricingOtherDataRow or Nothing if the row was not found</returns>
  Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                    ByVal strfldPricingOtherCode As String _
                                    ) As clsDbPricingOther.clsDrPricingOther

    ' Matches the code exactly. When several rows share the code, the first one read is returned.
    Dim drPricingOther As clsDbPricingOther.clsDrPricingOther = Nothing

    Try

      Dim strSelect As String = "" & _
          "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] " & _
          "FROM [PricingOther] " & _
          "WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

      Using SqlCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        SqlCommand.CommandTimeout = 30

        ' AddWithValue types the parameter from the String. A Nothing code leaves the parameter
        ' without a value, SQL Server rejects the command, and the error arrives wrapped below.
        SqlCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)

        Using SqlAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

          Using dtPricingOther As New clsDbPricingOther.clsDtPricingOther()

            SqlAdapter.Fill(dtPricingOther)

            If dtPricingOther.Rows.Count > 0 Then

              drPricingOther = dtPricingOther.Rows(0)

            End If

          End Using

        End Using

      End Using

    Catch Exp As System.Threading.ThreadAbortException

      Throw

    Catch Exp As Exception

      Throw New System.ApplicationException("clsDbPricingOther.GetDataRow: Error retrieving data from table ""PricingOther"": " & Exp.Message, Exp)

    End Try

    Return drPricingOther

  End Function

#End Region

#End Region

#Region " GetDataTable "

#Region " GetDataTable - All "

  ''' <summary>
  ''' This function returns a filled PricingOtherDataTable containing
  ''' all PricingOther table records
  ''' </summary>
  ''' <returns>A filled PricingOtherTable Object</returns>
  Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction _
                                      ) As clsDbPricingOther.clsDtPricingOther

    ' Assigned only inside the Try. Every failure path throws, so the Return below always hands
    ' back a table, possibly with no rows.
    Dim dtPricingOther As clsDbPricingOther.clsDtPricingOther

    Try

      Dim strSelect As String = "" & _
          "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] " & _
          "FROM [PricingOther]"

      Using SqlCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        SqlCommand.CommandTimeout = 30

        Using SqlAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

          ' Not in a Using block, because this table is the return value.
          dtPricingOther = New clsDbPricingOther.clsDtPricingOther()

          SqlAdapter.Fill(dtPricingOther)

        End Using

      End Using

    Catch Exp As System.Threading.ThreadAbortException

      Throw

    Catch Exp As Exception

      Throw New System.ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & Exp.Message, Exp)

    End Try

    Return dtPricingOther

  End Function

  ''' <summary>
  ''' This function returns a filled PricingOtherDataTable containing
  ''' all PricingOther table records ordered by the request concatenation of 
  ''' table columns and/or SQL functions. For example, "LastName + FirstName desc".
  ''' </summary>
  ''' <param name="strOrderBy">String containing the ORDER BY clause</param>
  ''' <returns>A filled PricingOtherTable Object</returns>
  Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal stTransaction As SqlClient.SqlTransaction _
                                          ) As clsDbPricingOther.clsDtPricingOther

    ' strOrderBy follows "ORDER BY" exactly as given, so it must hold only the clause body, for
    ' example "[fldPricingOtherDescription] DESC". An empty clause leaves the rows unsorted; an
    ' invalid one fails in SQL Server and arrives wrapped.
    Dim dtPricingOther As clsDbPricingOther.clsDtPricingOther

    Try

      Dim strSelect As String = "" & _
          "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] " & _
          "FROM [PricingOther] " & _
          "ORDER BY " & OrderByTerm(strOrderBy)

      Using SqlCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        SqlCommand.CommandTimeout = 30

        Using SqlAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

          dtPricingOther = New clsDbPricingOther.clsDtPricingOther()

          SqlAdapter.Fill(dtPricingOther)

        End Using

      End Using

    Catch Exp As System.Threading.ThreadAbortException

      Throw

    Catch Exp As Exception

      Throw New System.ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & Exp.Message, Exp)

    End Try

    Return dtPricingOther

  End Function

#End Region

#Region " GetDataTable - Params "

  ''' <summary>
  ''' This function returns a filled PricingOtherDataTable containing
  ''' PricingOther table records matching the desired criteria.
  ''' </summary>
  ''' <param name="aspParams">One or more SqlParameters separated by commas that specify the criteria to be used in finding rows to be returned. Syntax is column name = @parameter name.</param>
  ''' <returns>A filled PricingOther Object</returns>
  Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlClient.SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                                ) As clsDbPricingOther.clsDtPricingOther

    ' Exact-match filter. With no parameters, every record is returned.
    Dim dtPricingOther As clsDbPricingOther.clsDtPricingOther

    Try

      Dim aryWhere As New System.Collections.Generic.List(Of String)
      Dim strSelect As String
      Dim SqlParameter As SqlParameter

      strSelect = "" & _
          "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] " & _
          "FROM [PricingOther]"

      For Each SqlParameter In aspParams
        If Not SqlParameter.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParameter.ParameterName)
        Else
          aryWhere.Add("[" & SqlParameter.ParameterName.Trim("@") & "] = " & SqlParameter.ParameterName)
        End If
      Next

      If aryWhere.Count > 0 Then
        ' Conditions are only ever joined with AND. A row must satisfy every parameter to be
        ' returned.
        strSelect &= " WHERE " & String.Join(" AND ", aryWhere.ToArray)
      End If

      Using SqlCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        SqlCommand.CommandTimeout = 30

        SqlCommand.Parameters.AddRange(aspParams)

        Using SqlAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

          dtPricingOther = New clsDbPricingOther.clsDtPricingOther()

          SqlAdapter.Fill(dtPricingOther)

        End Using

      End Using

    Catch Exp As System.Threading.ThreadAbortException

      Throw

    Catch Exp As Exception

      Throw New System.ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & Exp.Message, Exp)

    End Try

    Return dtPricingOther

  End Function

  ''' <summary>
  ''' This function returns a filled PricingOtherDataTable containing
  ''' PricingOther table records matching the desired criteria ordered 
  ''' as requested.
  ''' </summary>
  ''' <param name="strOrderBy">String containing ORDER BY clause.</param>
  ''' <param name="aspParams">One or more SqlParameters separated by commas that specify the criteria to be used in finding rows to be returned. Syntax is column name = @parameter name.</param>
  ''' <returns>A filled PricingOther Object</returns>
  Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                    ByVal scConnection As SqlClient.SqlConnection, _
                                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                                    ) As clsDbPricingOther.clsDtPricingOther

    ' Same filter as GetDataTable with parameters, then sorted by strOrderBy.
    Dim dtPricingOther As clsDbPricingOther.clsDtPricingOther

    Try

      Dim aryWhere As New System.Collections.Generic.List(Of String)
      Dim strSelect As String
      Dim SqlParameter As SqlParameter

      strSelect = "" & _
          "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] " & _
          "FROM [PricingOther]"

      For Each SqlParameter In aspParams
        If Not SqlParameter.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParameter.ParameterName)
        Else
          aryWhere.Add("[" & SqlParameter.ParameterName.Trim("@") & "] = " & SqlParameter.ParameterName)
        End If
      Next

      If aryWhere.Count > 0 Then
        strSelect &= " WHERE " & String.Join(" AND ", aryWhere.ToArray)
      End If

      ' ORDER BY must follow the WHERE clause, so it is appended only after the filter is built.
      strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using SqlCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        SqlCommand.CommandTimeout = 30

        SqlCommand.Parameters.AddRange(aspParams)

        Using SqlAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

          dtPricingOther = New clsDbPricingOther.clsDtPricingOther()

          SqlAdapter.Fill(dtPricingOther)

        End Using

      End Using

    Catch Exp As System.Threading.ThreadAbortException

      Throw

    Catch Exp As Exception

      Throw New System.ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & Exp.Message, Exp)

    End Try

    Return dtPricingOther

  End Function

#End Region

#Region " GetDataTableLike - Params "

  ''' <summary>
  ''' This function returns a filled PricingOtherDataTable containing
  ''' PricingOther table records matching the desired criteria.
  ''' </summary>
  ''' <param name="aspParams">One or more SqlParameters separated by commas that specify the criteria to be used in finding rows to be returned. Syntax for string parameters is column name LIKE @parameter name. Syntax for non-string parameters is column name = @parameter name.</param>
  ''' <returns>A filled PricingOther Object</returns>
  Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
                                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                                    ) As clsDbPricingOther.clsDtPricingOther

    ' String values match with LIKE, so "%" and "_" inside them act as wildcards. Other values
    ' match with "=".
    Dim dtPricingOther As clsDbPricingOther.clsDtPricingOther

    Try

      Dim aryWhere As New System.Collections.Generic.List(Of String)
      Dim strSelect As String
      Dim SqlParameter As SqlParameter

      strSelect = "" & _
          "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] " & _
          "FROM [PricingOther]"

      For Each SqlParameter In aspParams
        If Not SqlParameter.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParameter.ParameterName)
      Else
          If TypeOf SqlParameter.Value Is String Then
            aryWhere.Add("[" & SqlParameter.ParameterName.Trim("@") & "] LIKE " & SqlParameter.ParameterName)
          Else
            aryWhere.Add("[" & SqlParameter.ParameterName.Trim("@") & "] = " & SqlParameter.ParameterName)
          End If
        End If
      Next

      If aryWhere.Count > 0 Then
        strSelect &= " WHERE " & String.Join(" AND ", aryWhere.ToArray)
      End If

      Using SqlCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        SqlCommand.CommandTimeout = 30

        SqlCommand.Parameters.AddRange(aspParams)

        Using SqlAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

          dtPricingOther = New clsDbPricingOther.clsDtPricingOther()

          SqlAdapter.Fill(dtPricingOther)

        End Using

      End Using

    Catch Exp As System.Threading.ThreadAbortException

      Throw

    Catch Exp As Exception

      Throw New System.ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & Exp.Message, Exp)

    End Try

    Return dtPricingOther

  End Function

  ''' <summary>
  ''' This function returns a filled PricingOtherDataTable containing
  ''' PricingOther table records matching the desired criteria ordered 
  ''' as requested.
  ''' </summary>
  ''' <param name="aspParams">One or more SqlParameters separated by commas that specify the criteria to be used in finding rows to be returned. Syntax for string parameters is column name LIKE @parameter name. Syntax for non-string parameters is column name = @parameter name.</param>
  ''' <param name="strOrderBy">String containing ORDER BY clause.</param>
  ''' <returns>A filled PricingOther Object</returns>
  Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                    ByVal scConnection As SqlClient.SqlConnection, _
                                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                                    ) As clsDbPricingOther.clsDtPricingOther

    ' Combines the LIKE filter with the caller's ORDER BY.
    Dim dtPricingOther As clsDbPricingOther.clsDtPricingOther

    Try

      Dim aryWhere As New System.Collections.Generic.List(Of String)
      Dim strSelect As String
      Dim SqlParameter As SqlParameter

      strSelect = "" & _
          "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] " & _
          "FROM [PricingOther]"

      For Each SqlParameter In aspParams
        If Not SqlParameter.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParameter.ParameterName)
        Else
          If TypeOf SqlParameter.Value Is String Then
            aryWhere.Add("[" & SqlParameter.ParameterName.Trim("@") & "] LIKE " & SqlParameter.ParameterName)
          Else
            aryWhere.Add("[" & SqlParameter.ParameterName.Trim("@") & "] = " & SqlParameter.ParameterName)
          End If
        End If
      Next

      If aryWhere.Count > 0 Then
        strSelect &= " WHERE " & String.Join(" AND ", aryWhere.ToArray)
      End If

      ' Appended last, after any WHERE clause, for the same reason as in GetDataTableSort.
      strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using SqlCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        SqlCommand.CommandTimeout = 30

        SqlCommand.Parameters.AddRange(aspParams)

        Using SqlAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

          dtPricingOther = New clsDbPricingOther.clsDtPricingOther()

          SqlAdapter.Fill(dtPricingOther)

        End Using

      End Using

    Catch Exp As System.Threading.ThreadAbortException

      Throw

    Catch Exp As Exception

      Throw New System.ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & Exp.Message, Exp)

    End Try

    Return dtPricingOther

  End Function

#End Region

#Region " GetDataTable - Key "

  ''' <summary>
  ''' This function returns a filled PricingOtherDataTable containing
  ''' PricingOther table records matching the desired criteria.
''' </summary>
''' <param name="strfldPricingOtherCode">Value of fldPricingOtherCode to match.</param>
  ''' <returns>A filled PricingOther Object</returns>
  Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlClient.SqlTransaction, _
                                                ByVal strfldPricingOtherCode As String _
                                                ) As clsDbPricingOther.clsDtPricingOther

    ' Returns every row whose code equals the argument. An unknown code gives an empty table
    ' rather than Nothing.
    Dim dtPricingOther As clsDbPricingOther.clsDtPricingOther

    Try

      Dim strSelect As String = "" & _
          "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] " & _
          "FROM [PricingOther] " & _
          "WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

      Using SqlCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        SqlCommand.CommandTimeout = 30

        SqlCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)

        Using SqlAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

          dtPricingOther = New clsDbPricingOther.clsDtPricingOther()

          SqlAdapter.Fill(dtPricingOther)

        End Using

      End Using

    Catch Exp As System.Threading.ThreadAbortException

      Throw

    Catch Exp As Exception

      Throw New System.ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & Exp.Message, Exp)

    End Try

    Return dtPricingOther

  End Function

  ''' <summary>
  ''' This function returns a filled PricingOtherDataTable containing
  ''' PricingOther table records matching the desired criteria ordered
  ''' as requested.
''' </summary>
''' <param name="strOrderBy">String containing ORDER BY clause.</param>
''' <param name="strfldPricingOtherCode">Value of fldPricingOtherCode to match.</param>
  ''' <returns>A filled PricingOther Object</returns>
  Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                    ByVal scConnection As SqlClient.SqlConnection, _
                                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                                    ByVal strfldPricingOtherCode As String _
                                                    ) As clsDbPricingOther.clsDtPricingOther

    Dim dtPricingOther As clsDbPricingOther.clsDtPricingOther

    Try

      ' The sort only orders the rows that share the requested code.
      Dim strSelect As String = "" & _
          "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] " & _
          "FROM [PricingOther] " & _
          "WHERE [fldPricingOtherCode] = @fldPricingOtherCode " & _
          "ORDER BY " & OrderByTerm(strOrderBy)

      Using SqlCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        SqlCommand.CommandTimeout = 30

        SqlCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)

        Using SqlAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

          dtPricingOther = New clsDbPricingOther.clsDtPricingOther()

          SqlAdapter.Fill(dtPricingOther)

        End Using

      End Using

    Catch Exp As System.Threading.ThreadAbortException

      Throw

    Catch Exp As Exception

      Throw New System.ApplicationException("clsDbPricingOther.GetDataTable: Error retrieving data from table ""PricingOther"": " & Exp.Message, Exp)

    End Try

    Return dtPricingOther

  End Function

#End Region

#End Region

#Region " GetDataSet "

#Region " GetDataSet - All "

  ''' <summary>
  ''' This function returns a filled PricingOtherDataSet containing
  ''' all PricingOther table records
  ''' </summary>
  ''' <returns>A filled PricingOtherDataSet Object</returns>
  Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                    ByVal stTransaction As SqlClient.SqlTransaction _
                                    ) As clsDsPricingOther

    ' Every call returns a new clsDsPricingOther, so rows never accumulate from earlier calls.
    Dim dsPricingOther As clsDsPricingOther

    Try

      Dim strSelect As String = "" & _
          "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] " & _
          "FROM [PricingOther]"

      Using SqlCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        SqlCommand.CommandTimeout = 30

        Using SqlAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

          dsPricingOther = New clsDsPricingOther()

          ' The name "PricingOther" selects the table inside the data set. If clsDsPricingOther
          ' has no table by that name, Fill adds a new one with columns taken from the query.
          SqlAdapter.Fill(dsPricingOther, "PricingOther")

        End Using

      End Using

    Catch Exp As System.Threading.ThreadAbortException

      Throw

    Catch Exp As Exception

      Throw New System.ApplicationException("clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " & Exp.Message, Exp)

    End Try

    Return dsPricingOther

  End Function

  ''' <summary>
  ''' This function returns a filled PricingOtherDataSet containing
  ''' all PricingOther table records ordered as specified by the
  ''' supplied ORDER BY clause.
  ''' </summary>
  ''' <returns>A filled PricingOtherDataSet Object</returns>
  ''' <remarks>Supplied ORDER BY clause may be any combination of column 
  ''' names optionally followed by ASC or DESC.  Mutiple columns should be 
  ''' separated by commas.  Column names may be fully qualified or aliased.
  ''' Functions are also allowed provided the function returns a value which
  ''' is a simple type (bool, int, datetime, string etc.)  as the ordering
  ''' will be on the value, not the function itself.</remarks>
  Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlClient.SqlTransaction _
                                        ) As clsDsPricingOther

    ' The remarks above describe strOrderBy, which follows "ORDER BY" unchanged.
    Dim dsPricingOther As clsDsPricingOther

    Try

      Dim strSelect As String = "" & _
          "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] " & _
          "FROM [PricingOther] " & _
          "ORDER BY " & OrderByTerm(strOrderBy)

      Using SqlCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        SqlCommand.CommandTimeout = 30

        Using SqlAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

          dsPricingOther = New clsDsPricingOther()

          ' Uses the same table name as GetDataSet, so both overloads load the same table of the
          ' data set.
          SqlAdapter.Fill(dsPricingOther, "PricingOther")

        End Using

      End Using

    Catch Exp As System.Threading.ThreadAbortException

      Throw

    Catch Exp As Exception

      Throw New System.ApplicationException("clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " & Exp.Message, Exp)

    End Try

    Return dsPricingOther

  End Function

#End Region

#Region " GetDataSet - Params "

  ''' <summary>
  ''' This function returns a filled PricingOtherDataSet containing
  ''' PricingOther table records matching the desired criteria.
  ''' </summary>
  ''' <param name="aspParams">One or more SqlParameters separated by commas that specify the criteria to be used in finding rows to be returned. Syntax is column name = @parameter name.</param>
  ''' <returns>A filled PricingOther Object</returns>
  Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                              ByVal stTransaction As SqlClient.SqlTransaction, _
                                              ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                              ) As clsDsPricingOther

    ' Exact-match filter as in GetDataTable. With no parameters, every record is loaded.
    Dim dsPricingOther As clsDsPricingOther

    Try

      Dim aryWhere As New System.Collections.Generic.List(Of String)
      Dim strSelect As String
      Dim SqlParameter As SqlParameter

      strSelect = "" & _
          "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] " & _
          "FROM [PricingOther]"

      For Each SqlParameter In aspParams
        If Not SqlParameter.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParameter.ParameterName)
        Else
          aryWhere.Add("[" & SqlParameter.ParameterName.Trim("@") & "] = " & SqlParameter.ParameterName)
        End If
      Next

      If aryWhere.Count > 0 Then
        strSelect &= " WHERE " & String.Join(" AND ", aryWhere.ToArray)
      End If

      Using SqlCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        SqlCommand.CommandTimeout = 30

        SqlCommand.Parameters.AddRange(aspParams)

        Using SqlAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

          dsPricingOther = New clsDsPricingOther()

          ' Rows go into the "PricingOther" table of the new data set, as in GetDataSet.
          SqlAdapter.Fill(dsPricingOther, "PricingOther")

        End Using

      End Using

    Catch Exp As System.Threading.ThreadAbortException

      Throw

    Catch Exp As Exception

      Throw New System.ApplicationException("clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " & Exp.Message, Exp)

    End Try

    Return dsPricingOther

  End Function

  ''' <summary>
  ''' This function returns a filled PricingOtherDataSet containing
  ''' PricingOther table records matching the desired criteria.
  ''' </summary>
  ''' <param name="aspParams">One or more SqlParameters separated by commas that specify the criteria to be used in finding rows to be returned. Syntax is column name = @parameter name.</param>
  ''' <param name="strOrderBy">String containing ORDER BY clause.</param>
  ''' <returns>A filled PricingOther Object</returns>
  Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                                  ByVal scConnection As SqlClient.SqlConnection, _
                                                  ByVal stTransaction As SqlClient.SqlTransaction, _
                                                  ByVal ParamArray aspParams() As SqlClient.SqlParameter _
                                                  ) As clsDsPricingOther

    ' Same filter as GetDataSet with parameters, then sorted by strOrderBy.
    Dim dsPricingOther As clsDsPricingOther

    Try

      Dim aryWhere As New System.Collections.Generic.List(Of String)
      Dim strSelect As String
      Dim SqlParameter As SqlParameter

      strSelect = "" & _
          "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], [fldPricingOtherActive], [fldSpecieCode] " & _
          "FROM [PricingOther]"

      For Each SqlParameter In aspParams
        If Not SqlParameter.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParameter.ParameterName)
        Else
          aryWhere.Add("[" & SqlParameter.ParameterName.Trim("@") & "] = " & SqlParameter.ParameterName)
        End If
      Next

      If aryWhere.Count > 0 Then
        strSelect &= " WHERE " & String.Join(" AND ", aryWhere.ToArray)
      End If

      ' Appended after the WHERE clause, which SQL Server requires.
      strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using SqlCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

        SqlCommand.CommandTimeout = 30

        ' These are the parameter objects whose names built the WHERE clause, so each placeholder
        ' has its value.
        SqlCommand.Parameters.AddRange(aspParams)

        Using SqlAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

          dsPricingOther = New clsDsPricingOther()

          SqlAdapter.Fill(dsPricingOther, "PricingOther")

        End Using

      End Using

    Catch Exp As System.Threading.ThreadAbortException

      Throw

    Catch Exp As Exception

      Throw New System.ApplicationException("clsDbPricingOther.GetDataSet: Error retrieving data from table ""PricingOther"": " & Exp.Message, Exp)

    End Try

    Return dsPricingOther

  End Function

#End Region

#End Region

#End Region

End Class
