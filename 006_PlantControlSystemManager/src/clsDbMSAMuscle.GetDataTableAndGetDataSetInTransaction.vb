Partial Friend NotInheritable Class clsDbMSAMuscle

  ' Columns that the records may be sorted by
  Private Shared ReadOnly hsSortColumns As New HashSet(Of String)(New String() { _
    "fldMSAMuscleCode", "fldMSAMuscleHAMNo", "fldMSAMuscleATH", "fldMSAMuscleTCH", _
    "fldMSAMuscleTSH", "fldMSAMuscleTLH", "fldMSAMuscleTXH", "fldMSAMuscleATA", "fldMSAMuscleTCA", _
    "fldMSAMuscleTSA", "fldMSAMuscleTLA", "fldMSAMuscleTXA", "fldMSAMuscleEPBI", _
    "fldMSAMuscleUOSS", "fldMSAMuscleUMB", "fldMSAMuscleSEX", "fldMSAMuscleMFV", _
    "fldMSAMuscleHGPC", "fldMSAMuscleBaseGRL", "fldMSAMuscleBaseRST", "fldMSAMuscleBaseSFR", _
    "fldMSAMuscleBaseTSL", "fldMSAMuscleBaseSCT", "fldMSAMuscleBaseCRN", "fldMSAMuscleIndex", _
    "fldMSAMuscleBaseSSB", "fldMSAMuscleBaseYAK"}, StringComparer.OrdinalIgnoreCase)

  ' Build the ORDER BY list from column names, each with an optional ASC or DESC
  Private Shared Function GetOrderBy(ByVal strOrderBy As String) As String
    Dim astrTerms As New List(Of String)()
    ' A Nothing sort string fails on Split. Every caller runs this inside its Try, so the failure
    ' surfaces as the wrapped ApplicationException.
    For Each strTerm As String In strOrderBy.Split(","c)
      ' Any run of spaces, tabs or line breaks separates the column from its direction.
      Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
      ' An empty term has no parts and is rejected, whether it comes from an empty sort string or
      ' a stray comma as in "a,,b". A term with a third word is rejected too. Every sorted call
      ' therefore needs at least one valid column.
      If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
      Dim strColumn As String = astrParts(0)
      ' One pair of brackets is removed so that "[fldMSAMuscleIndex]" is accepted. The length test
      ' keeps "[]" from becoming an empty name, and "[]" then fails the lookup below.
      If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
      ' Only names listed in hsSortColumns reach the SQL text. The bracketed name is rebuilt from
      ' the checked value, so the caller's term never goes into the statement as typed. The lookup
      ' ignores case, and the name keeps the caller's casing.
      If Not hsSortColumns.Contains(strColumn) Then Throw New ApplicationException("Invalid sort column: " & astrParts(0))
      If astrParts.Length = 2 Then
        If Not (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
          Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
        End If
        ' The direction is normalized to upper case after it has been checked.
        astrTerms.Add("[" & strColumn & "] " & astrParts(1).ToUpperInvariant())
      Else
        astrTerms.Add("[" & strColumn & "]")
      End If
    Next
    ' For example, "fldMSAMuscleCode desc, [fldMSAMuscleIndex]" gives "[fldMSAMuscleCode] DESC,
    ' [fldMSAMuscleIndex]". A column listed twice passes these checks, and SQL Server then refuses
    ' the statement.
    Return Join(astrTerms.ToArray(), ", ")
  End Function

  ' Check that a parameter name (after the leading '@') holds only identifier characters
  Private Shared Sub CheckParameterName(ByVal strParameterName As String)
    ' Substring(1) skips the leading '@' and needs at least one character. Every caller checks
    ' StartsWith("@") before calling this.
    For Each c As Char In strParameterName.Substring(1)
      ' Only letters, digits, '_', '@', '#' and '$' pass. That keeps out ']', spaces, quotes,
      ' commas and dashes, which would break the bracketed column name and the parameter reference
      ' built from this name. Char.IsLetterOrDigit accepts any Unicode letter or digit, not only
      ' ASCII.
      If Not (Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c OrElse c = "$"c) Then
        Throw New ApplicationException("Parameter name contains invalid characters. Parameter: " & strParameterName)
      End If
    Next
  End Sub
  
  ' Get a DataTable of records that match the filters passed in and sorts the records
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtMSAMuscle
    Try
      Dim strSQL As String                ' SQL statement
      
      Dim astrWhere As New List(Of String)()  ' List of parameter names and values (for building the where clause).
      ' Set up the SQL statement
      strSQL = "SELECT" & _
                 " [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH]," & _
                 " [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA]," & _
                 " [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI]," & _
                 " [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV]," & _
                 " [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR]," & _
                 " [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex]," & _
                 " [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK]" & _
               " FROM [MSAMuscle]"

      ' Add the WHERE statement
      For Each sp As SqlClient.SqlParameter In aspParams
        ' Note: Ensure the paramater name does not contain square parenthesis and other non-alphanumeric characters like commas, dashes, single quotes, or spaces.
        If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Call CheckParameterName(sp.ParameterName)
        ' The parameter name doubles as the column name, with every '@' at either end trimmed. For
        ' example, "@fldMSAMuscleCode" gives "[fldMSAMuscleCode] = @fldMSAMuscleCode". Only the
        ' name enters the SQL text, and the value is sent as a parameter. All filters are joined
        ' with AND.
        astrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next
      ' With no parameters there is no WHERE clause, and every row in MSAMuscle is returned.
      If astrWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
      End If
      
      ' Add the ORDER BY statement
      strSQL &= " ORDER BY " & GetOrderBy(strOrderBy)

      ' Set up the DB command object
      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        ' The timeout is in seconds. stTransaction must be the pending transaction on
        ' scConnection, or Nothing when there is none, or SqlClient refuses to run the command.
        scCommand.CommandTimeout = 30
        ' These SqlParameter objects stay attached to this command's collection after it is
        ' disposed. A later call needs new instances, because AddRange throws on a parameter that
        ' already belongs to another collection.
        scCommand.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
          ' Fill the DataTable
          GetDataTableSort = New clsDtMSAMuscle
          ' Fill opens scConnection if it is closed and closes it again afterwards. An open
          ' connection is left open.
          Call sdaDataAdapter.Fill(GetDataTableSort)
        End Using
      End Using
        
    Catch ex As System.Threading.ThreadAbortException
      ' A ThreadAbortException is passed on unchanged rather than wrapped in the
      ' ApplicationException below.
      Throw

    Catch ex As Exception
      ' Every other failure, including the sort and parameter-name checks above, leaves as an
      ' ApplicationException. The original is kept as InnerException, so callers catch one type.
      Throw New System.ApplicationException( _
                "clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & _
                ex.Message, ex)
    End Try
  End Function

  ' Get a DataTable of records that match a filter of a string param using the LIKE operator
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtMSAMuscle
    Try
      Dim strSQL As String                ' SQL statement
      
      Dim astrWhere As New List(Of String)()  ' List of parameter names and values (for building the where clause).
      ' Set up the SQL statement
      strSQL = "SELECT" & _
                 " [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH]," & _
                 " [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA]," & _
                 " [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI]," & _
                 " [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV]," & _
                 " [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR]," & _
                 " [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex]," & _
                 " [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK]" & _
               " FROM [MSAMuscle]"

      ' Add the WHERE statement
      For Each sp As SqlClient.SqlParameter In aspParams
        ' Note: Ensure the paramater name does not contain square parenthesis and other non-alphanumeric characters like commas, dashes, single quotes, or spaces.
        If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Call CheckParameterName(sp.ParameterName)
        ' Use the LIKE operator for string fields
        If TypeOf sp.Value Is String Then
          ' Strings are compared with LIKE, so the caller puts any '%' or '_' wildcards in the
          ' value. A value without wildcards behaves like an exact match. The choice depends on
          ' the runtime type of Value, not on its SqlDbType.
          astrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
        Else
          ' A DBNull value takes this branch, and "= NULL" matches no row while ANSI_NULLS is on.
          astrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        End If
      Next
      If astrWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
      End If

      ' Set up the DB command object
      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        ' The same rule applies here: each call needs SqlParameter instances not already added to
        ' another command.
        scCommand.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
          ' Fill the DataTable
          GetDataTableLike = New clsDtMSAMuscle
          Call sdaDataAdapter.Fill(GetDataTableLike)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException( _
                "clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & _
                ex.Message, ex)
    End Try
  End Function

  ' Get a DataTable of records that match a filter of string params using the LIKE operator and sorts the records
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtMSAMuscle
    Try
      Dim strSQL As String                ' SQL statement
      
      Dim astrWhere As New List(Of String)()  ' List of parameter names and values (for building the where clause).
      ' Set up the SQL statement
      strSQL = "SELECT" & _
                 " [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH]," & _
                 " [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA]," & _
                 " [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI]," & _
                 " [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV]," & _
                 " [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR]," & _
                 " [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex]," & _
                 " [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK]" & _
               " FROM [MSAMuscle]"

      ' Add the WHERE statement
      For Each sp As SqlClient.SqlParameter In aspParams
        ' Note: Ensure the paramater name does not contain square parenthesis and other non-alphanumeric characters like commas, dashes, single quotes, or spaces.
        If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Call CheckParameterName(sp.ParameterName)
        ' Use the LIKE operator for string fields
        If TypeOf sp.Value Is String Then
          ' As in GetDataTableLike, strings use LIKE and the caller supplies the wildcards.
          astrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
        Else
          ' Non-string values, DBNull included, fall back to "=".
          astrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        End If
      Next
      If astrWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
      End If
      
      ' Add the ORDER BY statement
      strSQL &= " ORDER BY " & GetOrderBy(strOrderBy)

      ' Set up the DB command object
      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
          ' Fill the DataTable
          GetDataTableLikeSort = New clsDtMSAMuscle
          Call sdaDataAdapter.Fill(GetDataTableLikeSort)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException( _
                "clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & _
                ex.Message, ex)
    End Try
  End Function
  
  ' Get a DataTable for the specified record(s).
  Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldMSAMuscleCode As String) As clsDtMSAMuscle
    Try
      Dim strSQL As String                ' SQL statement

      ' Set up the SQL statement
      strSQL = "SELECT" & _
                 " [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH]," & _
                 " [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA]," & _
                 " [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI]," & _
                 " [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV]," & _
                 " [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR]," & _
                 " [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex]," & _
                 " [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK]" & _
               " FROM [MSAMuscle]" & _
               " WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"

      ' Set up the DB command object
      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        ' Set up the parameters
        scCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)

        ' A Nothing code leaves the parameter without a value, so SQL Server rejects the query and
        ' the error is wrapped below.
        Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
          ' Fill the DataTable
          GetDataTable = New clsDtMSAMuscle
          Call sdaDataAdapter.Fill(GetDataTable)
        End Using
      End Using
        
    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException( _
                "clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & _
                ex.Message, ex)
    End Try
  End Function

  ' Get a DataTable for the specified record(s) and sorts the records
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldMSAMuscleCode As String) As clsDtMSAMuscle
    ' GetOrderBy runs while the statement is built, inside the Try. A bad sort string fails before
    ' any command exists and is wrapped like a database error.
    Try
      Dim strSQL As String                ' SQL statement

      ' Set up the SQL statement
      strSQL = "SELECT" & _
                 " [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH]," & _
                 " [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA]," & _
                 " [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI]," & _
                 " [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV]," & _
                 " [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR]," & _
                 " [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex]," & _
                 " [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK]" & _
               " FROM [MSAMuscle]" & _
               " WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode" & _
               " ORDER BY " & GetOrderBy(strOrderBy)

      ' Set up the DB command object
      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        ' Set up the parameters
        scCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)

        Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
          ' Fill the DataTable
          GetDataTableSort = New clsDtMSAMuscle
          Call sdaDataAdapter.Fill(GetDataTableSort)
        End Using
      End Using
        
    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException( _
                "clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & _
                ex.Message, ex)
    End Try
  End Function

  ' Get all records in a DataSet object.
  Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsMSAMuscle
    Try
      Dim strSQL As String                ' SQL statement

      ' Set up the SQL statement
      strSQL = "SELECT" & _
                 " [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH]," & _
                 " [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA]," & _
                 " [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI]," & _
                 " [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV]," & _
                 " [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR]," & _
                 " [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex]," & _
                 " [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK]" & _
               " FROM [MSAMuscle]"

      ' Set up the DB command object
      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
          ' Fill the DataSet
          GetDataSet = New clsDsMSAMuscle
          ' "MSAMuscle" must match the table name in clsDsMSAMuscle. With another name, Fill adds
          ' a separate untyped table and the typed table stays empty.
          Call sdaDataAdapter.Fill(GetDataSet, "MSAMuscle")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException( _
                  "clsDbMSAMuscle.GetDataSet: Error retrieving data from table ""MSAMuscle"": " & _
                  ex.Message, ex)
    End Try
  End Function
  
  ' Get all records in a DataSet object and sorts the records.
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsMSAMuscle
    Try
      Dim strSQL As String                ' SQL statement

      ' Set up the SQL statement
      strSQL = "SELECT" & _
                 " [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH]," & _
                 " [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA]," & _
                 " [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI]," & _
                 " [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV]," & _
                 " [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR]," & _
                 " [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex]," & _
                 " [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK]" & _
               " FROM [MSAMuscle]" & _
               " ORDER BY " & GetOrderBy(strOrderBy)

      ' Set up the DB command object
      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30

        Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
          ' Fill the DataSet
          GetDataSetSort = New clsDsMSAMuscle
          ' The source table name follows the same rule as in GetDataSet.
          Call sdaDataAdapter.Fill(GetDataSetSort, "MSAMuscle")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException( _
                  "clsDbMSAMuscle.GetDataSet: Error retrieving data from table ""MSAMuscle"": " & _
                  ex.Message, ex)
    End Try
  End Function
  
  ' Get a DataSet of records that match the filters passed in
  Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAMuscle
    ' Called with only a connection and a transaction, VB picks the overload without a ParamArray,
    ' and both return every row.
    Try
      Dim strSQL As String                ' SQL statement
      
      Dim astrWhere As New List(Of String)()  ' List of parameter names and values (for building the where clause).
      ' Set up the SQL statement
      strSQL = "SELECT" & _
                 " [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH]," & _
                 " [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA]," & _
                 " [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI]," & _
                 " [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV]," & _
                 " [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR]," & _
                 " [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex]," & _
                 " [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK]" & _
               " FROM [MSAMuscle]"

      ' Add the WHERE statement
      For Each sp As SqlClient.SqlParameter In aspParams
        ' Note: Ensure the paramater name does not contain square parenthesis and other non-alphanumeric characters like commas, dashes, single quotes, or spaces.
        If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Call CheckParameterName(sp.ParameterName)
        astrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next
      If astrWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
      End If

      ' Set up the DB command object
      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        ' New SqlParameter instances are needed on every call, as in GetDataTableSort.
        scCommand.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
          ' Fill the DataSet
          GetDataSet = New clsDsMSAMuscle
          ' The source table name must match the typed table, as in GetDataSet.
          Call sdaDataAdapter.Fill(GetDataSet, "MSAMuscle")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException( _
                "clsDbMSAMuscle.GetDataSet: Error retrieving data from table ""MSAMuscle"": " & _
                ex.Message, ex)
    End Try
  End Function
  
  ' Get a DataSet of records that match the filters passed in and sorts the records
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAMuscle
    Try
      Dim strSQL As String                ' SQL statement
      
      Dim astrWhere As New List(Of String)()  ' List of parameter names and values (for building the where clause).
      ' Set up the SQL statement
      strSQL = "SELECT" & _
                 " [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH]," & _
                 " [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA]," & _
                 " [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI]," & _
                 " [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV]," & _
                 " [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR]," & _
                 " [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex]," & _
                 " [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK]" & _
               " FROM [MSAMuscle]"

      ' Add the WHERE statement
      For Each sp As SqlClient.SqlParameter In aspParams
        ' Note: Ensure the paramater name does not contain square parenthesis and other non-alphanumeric characters like commas, dashes, single quotes, or spaces.
        If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Call CheckParameterName(sp.ParameterName)
        astrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next
      If astrWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
      End If
      
      ' Add the ORDER BY statement
      strSQL &= " ORDER BY " & GetOrderBy(strOrderBy)

      ' Set up the DB command object
      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        ' New SqlParameter instances are needed on every call.
        scCommand.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
          ' Fill the DataSet
          GetDataSetSort = New clsDsMSAMuscle
          Call sdaDataAdapter.Fill(GetDataSetSort, "MSAMuscle")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException( _
                "clsDbMSAMuscle.GetDataSet: Error retrieving data from table ""MSAMuscle"": " & _
                ex.Message, ex)
    End Try
  End Function

  ' Get a DataSet of records that match a filter of string params using the LIKE operator
  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAMuscle
    Try
      Dim strSQL As String                ' SQL statement
      
      Dim astrWhere As New List(Of String)()  ' List of parameter names and values (for building the where clause).
      ' Set up the SQL statement
      strSQL = "SELECT" & _
                 " [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH]," & _
                 " [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA]," & _
                 " [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI]," & _
                 " [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV]," & _
                 " [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR]," & _
                 " [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex]," & _
                 " [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK]" & _
               " FROM [MSAMuscle]"

      ' Add the WHERE statement
      For Each sp As SqlClient.SqlParameter In aspParams
        ' Note: Ensure the paramater name does not contain square parenthesis and other non-alphanumeric characters like commas, dashes, single quotes, or spaces.
        If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
        Call CheckParameterName(sp.ParameterName)
        ' Use the LIKE operator for string fields
        If TypeOf sp.Value Is String Then
          ' Strings use LIKE with caller-supplied wildcards.
          astrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
        Else
          ' A DBNull value reaches "=" and matches no row while ANSI_NULLS is on.
          astrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        End If
      Next
      If astrWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
      End If

      ' Set up the DB command object
      Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.AddRange(aspParams)

        Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
          ' Fill the DataSet
          GetDataSetLike = New clsDsMSAMuscle
          ' The table name must match the typed table in clsDsMSAMuscle.
          Call sdaDataAdapter.Fill(GetDataSetLike, "MSAMuscle")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException( _
                "clsDbMSAMuscle.GetDataSet: Error retrieving data from table ""MSAMuscle"": " & _
                ex.Message, ex)
    End Try
  End Function
  
End Class
