Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchProductTemplate
#Region " Methods "

   ''' --- GetRecordLike ----------------------------------
   ''' <summary>
   '''    Find matching records in TABLE, using LIKE rather than equality.
   ''' </summary>
   ''' <param name="aspParams">Any number of SQL parameters that provide
   ''' matches for particular columns. Parameter names and column names
   ''' must match (except for the leading at-sign).</param>
   ''' <returns>Data in a DataSet.</returns>
   ''' ----------------------------------------------------
   Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchProductTemplate
      ' Unlike the other members, this one opens and disposes its own connection from the
      ' global connection string, so callers pass only the filters and get the whole result
      ' back in a typed data set.
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      Try
         ' Build SQL statement using optional WHERE clauses for each parameter.
         strSQL = "SELECT " & _
               "[fldBatchProductTemplateID], " & _
               "[fldBatchProductTemplateName], " & _
               "[fldBatchProductTemplateActive], " & _
               "[fldBatchProductTemplateProductCode], " & _
               "[BatchProductTemplateButtonOrder], " & _
               "[BatchProductTemplateTotal], " & _
               "[BatchProductTemplatePerKilo] " & _
            "FROM [BatchProductTemplate]"

         ' Append WHERE clauses to the SQL statement (assuming named parameters).
         For Each spParam As SqlParameter In aspParams
            ' The name check runs while the statement text is built, before any connection is
            ' opened. The exception it raises is caught by the general handler below and
            ' reaches the caller as the inner exception of a second ApplicationException.
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If

            ' Only a value whose runtime type is String gets LIKE; numbers, Booleans, Nothing
            ' and DBNull all get equality. LIKE without % or _ in the value matches the same
            ' rows as equality, so callers add the wildcards themselves, for example "Mix%" for
            ' names starting with "Mix".
            If (TypeOf (spParam.Value) Is String) Then
               ' Do a LIKE against strings.
               lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
               ' Do an equality test against other data types.
               lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
         Next
         ' Conditions are joined with AND, so every filter must match. Example:
         ' @fldBatchProductTemplateName = "Mix%" and @fldBatchProductTemplateActive = True give
         ' WHERE [fldBatchProductTemplateName] LIKE @fldBatchProductTemplateName AND
         ' [fldBatchProductTemplateActive] = @fldBatchProductTemplateActive. With no parameters
         ' the WHERE clause is left out and every row is returned.
         If (lstParams.Count > 0) Then
            strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
         End If

         Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            ' The Using block disposes the connection even when Fill throws, so no connection
            ' is left open on failure.
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
               ' Value is in seconds. A slower query raises a SqlException, which the handler
               ' below wraps like any other failure.
               scCommand.CommandTimeout = 30
               ' The same SqlParameter objects that named the columns are attached here, so
               ' their names match the placeholders by construction. A SqlParameter can belong
               ' to only one command's parameter collection at a time.
               scCommand.Parameters.AddRange(aspParams)
               Using adpAdapter As New SqlDataAdapter(scCommand)
                  ' Rows go into the data set table named BatchProductTemplate; Fill adds a
                  ' table of that name if the data set has none.
                  GetRecordLike = New clsDsBatchProductTemplate
                  adpAdapter.Fill(GetRecordLike, "BatchProductTemplate")
               End Using
            End Using
            scConnection.Close()
         End Using

      Catch best As System.Threading.ThreadAbortException
         ' ThreadAbortException is caught first so it leaves unwrapped. The general handler
         ' below would otherwise turn it into an ApplicationException.
         Throw
      Catch ex As Exception
         ' Every other failure, including SQL errors, timeouts and the parameter name check
         ' above, is rethrown as ApplicationException with the original kept as InnerException.
         Throw New ApplicationException("clsDbBatchProductTemplate.GetRecord: Error retrieving data from table """ & "BatchProductTemplate" & """: " & ex.Message, ex)
      End Try
   End Function


   ''' --- GetDataRow -------------------------------------
   ''' <summary>
   '''    Get first matching DataRow in the table.
   ''' </summary>
   ''' <param name="scConnection">An open SqlConnection.</param>
   ''' <returns>Database data in a DataRow.</returns>
   ''' ----------------------------------------------------
   Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrBatchProductTemplate
      ' No WHERE and no ORDER BY, so the row returned is whichever one SQL Server yields first.
      ' The server does not guarantee that this is the same row between calls.
      Dim strSQL As String

      Try
         ' Build SELECT statement.
         strSQL = "SELECT " & _
               "[fldBatchProductTemplateID], " & _
               "[fldBatchProductTemplateName], " & _
               "[fldBatchProductTemplateActive], " & _
               "[fldBatchProductTemplateProductCode], " & _
               "[BatchProductTemplateButtonOrder], " & _
               "[BatchProductTemplateTotal], " & _
               "[BatchProductTemplatePerKilo] " & _
            "FROM [BatchProductTemplate]"

         ' Create command.
         Using scmSelect As New SqlCommand(strSQL, scConnection)
            scmSelect.CommandTimeout = 30

            ' Create adapter.
            Using sdaAdapter As New SqlDataAdapter(scmSelect)
               ' If scConnection is closed, Fill opens it and closes it again; an open
               ' connection is left open.
               Using dtTable As New clsDtBatchProductTemplate
                  ' Fill table with data.
                  sdaAdapter.Fill(dtTable)
                  If (dtTable.Rows.Count > 0) Then
                     ' Only the first row is returned and any further rows are dropped. Nothing
                     ' signals an empty table, and callers must check for it.
                     GetDataRow = CType(dtTable.Rows(0), clsDrBatchProductTemplate)
                  Else
                     GetDataRow = Nothing
                  End If
               End Using
            End Using
         End Using

      Catch best As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbBatchProductTemplate.GetDataRow: Error retrieving data from table """ & "BatchProductTemplate" & """: " & ex.Message, ex)
      End Try
   End Function


   ''' --- GetDataRow -------------------------------------
   ''' <summary>
   '''    Get first matching DataRow in the table.
   ''' </summary>
   ''' <param name="scConnection">An open SqlConnection.</param>
   ''' <param name="aspParams">Any number of SQL parameters that provide
   ''' matches for particular columns. Parameter names and column names
   ''' must match (except for the leading At sign).</param>
   ''' <returns>Database data in a DataRow.</returns>
   ''' ----------------------------------------------------
   Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchProductTemplate
      ' This is the exact-match counterpart of GetDataRowLike. Every parameter, strings
      ' included, is compared with =, so a string value is taken literally and % has no
      ' wildcard meaning.
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      Try
         ' Build SQL statement using optional WHERE clauses for each parameter.
         strSQL = "SELECT " & _
               "[fldBatchProductTemplateID], " & _
               "[fldBatchProductTemplateName], " & _
               "[fldBatchProductTemplateActive], " & _
               "[fldBatchProductTemplateProductCode], " & _
               "[BatchProductTemplateButtonOrder], " & _
               "[BatchProductTemplateTotal], " & _
               "[BatchProductTemplatePerKilo] " & _
            "FROM [BatchProductTemplate]"

         ' Append WHERE clauses to the SQL statement (assuming named parameters).
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' Example: @fldBatchProductTemplateProductCode becomes
            ' [fldBatchProductTemplateProductCode] = @fldBatchProductTemplateProductCode. Trim
            ' strips at-signs from both ends of the name.
            lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
         Next
         ' With no parameters this reads the whole table and returns whichever row comes first,
         ' as the overload above does.
         If (lstParams.Count > 0) Then
            strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
         End If

         Using scmSelect As New SqlCommand(strSQL, scConnection)
            scmSelect.CommandTimeout = 30
            scmSelect.Parameters.AddRange(aspParams)
            Using sdaAdapter As New SqlDataAdapter(scmSelect)
               Using dtTable As New clsDtBatchProductTemplate
                  sdaAdapter.Fill(dtTable)
                  If (dtTable.Rows.Count > 0) Then
                     GetDataRow = CType(dtTable.Rows(0), clsDrBatchProductTemplate)
                  Else
                     GetDataRow = Nothing
                  End If
               End Using
            End Using
         End Using

      Catch best As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbBatchProductTemplate.GetDataRow: Error retrieving data from table """ & "BatchProductTemplate" & """: " & ex.Message, ex)
      End Try
   End Function


   ''' --- GetDataRowLike ---------------------------------
   ''' <summary>
   '''    Get any matching DataRow in the table, using LIKE rather than
   ''' equality.
   ''' </summary>
   ''' <param name="scConnection">An open SqlConnection.</param>
   ''' <param name="aspParams">Any number of SQL parameters that provide
   ''' matches for particular columns. Parameter names and column names
   ''' must match (except for the leading At sign).</param>
   ''' <returns>Database data in a DataRow.</returns>
   ''' ----------------------------------------------------
   Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchProductTemplate
      ' Same filter rules as GetRecordLike, but on the caller's connection and returning only
      ' the first match. Several rows can match a LIKE pattern and no ORDER BY is applied, so
      ' which one comes back is not fixed.
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      Try
         ' Build SQL statement using optional WHERE clauses for each parameter.
         strSQL = "SELECT " & _
               "[fldBatchProductTemplateID], " & _
               "[fldBatchProductTemplateName], " & _
               "[fldBatchProductTemplateActive], " & _
               "[fldBatchProductTemplateProductCode], " & _
               "[BatchProductTemplateButtonOrder], " & _
               "[BatchProductTemplateTotal], " & _
               "[BatchProductTemplatePerKilo] " & _
            "FROM [BatchProductTemplate]"

         ' Append WHERE clauses to the SQL statement (assuming named parameters).
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If

            If (TypeOf (spParam.Value) Is String) Then
               ' Do a LIKE against strings.
               lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
               ' Do an equality test against other data types.
               lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
         Next
         If (lstParams.Count > 0) Then
            strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
         End If

         Using scmSelect As New SqlCommand(strSQL, scConnection)
            scmSelect.CommandTimeout = 30
            scmSelect.Parameters.AddRange(aspParams)
            Using sdaAdapter As New SqlDataAdapter(scmSelect)
               Using dtTable As New clsDtBatchProductTemplate
                  sdaAdapter.Fill(dtTable)
                  If (dtTable.Rows.Count > 0) Then
                     GetDataRowLike = CType(dtTable.Rows(0), clsDrBatchProductTemplate)
                  Else
                     GetDataRowLike = Nothing
                  End If
               End Using
            End Using
         End Using

      Catch best As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbBatchProductTemplate.GetDataRow: Error retrieving data from table """ & "BatchProductTemplate" & """: " & ex.Message, ex)
      End Try
   End Function


   ''' --- GetDataRow -------------------------------------
   ''' <summary>
   '''    Get one DataRow with the given primary key.
   ''' </summary>
   ''' <param name="scConnection">An open SqlConnection.</param>
   ''' <param name="lngfldBatchProductTemplateID">Primary key value.</param>
   ''' <returns>Database data in a DataRow.</returns>
   ''' ----------------------------------------------------
   Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
         ByVal lngfldBatchProductTemplateID As Long) As clsDrBatchProductTemplate
      ' Always filters on fldBatchProductTemplateID. Unlike the ParamArray overloads, the
      ' condition cannot be omitted.
      Dim strSQL As String

      Try
         ' Build SELECT statement.
         strSQL = "SELECT " & _
               "[fldBatchProductTemplateID], " & _
               "[fldBatchProductTemplateName], " & _
               "[fldBatchProductTemplateActive], " & _
               "[fldBatchProductTemplateProductCode], " & _
               "[BatchProductTemplateButtonOrder], " & _
               "[BatchProductTemplateTotal], " & _
               "[BatchProductTemplatePerKilo] " & _
            "FROM [BatchProductTemplate] " & _
            "WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

         ' Create command.
         Using scmSelect As New SqlCommand(strSQL, scConnection)
            scmSelect.CommandTimeout = 30
            ' A Long value makes AddWithValue type the parameter as bigint.
            scmSelect.Parameters.AddWithValue( _
               "@fldBatchProductTemplateID", lngfldBatchProductTemplateID)

            ' Create adapter.
            Using sdaAdapter As New SqlDataAdapter(scmSelect)
               Using dtTable As New clsDtBatchProductTemplate
                  ' Fill table with data.
                  sdaAdapter.Fill(dtTable)
                  If (dtTable.Rows.Count > 0) Then
                     GetDataRow = CType(dtTable.Rows(0), clsDrBatchProductTemplate)
                  Else
                     ' Returns Nothing, not an exception, when no row has this ID.
                     GetDataRow = Nothing
                  End If
               End Using
            End Using
         End Using

      Catch best As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbBatchProductTemplate.GetDataRow: Error retrieving data from table """ & "BatchProductTemplate" & """: " & ex.Message, ex)
      End Try
   End Function


   ''' --- GetDataTable -----------------------------------
   ''' <summary>
   '''    Get all rows from the table.
   ''' </summary>
   ''' <param name="scConnection">An open SqlConnection.</param>
   ''' <returns>Database data in a DataTable.</returns>
   ''' ----------------------------------------------------
   Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtBatchProductTemplate
      ' Returns every row. The typed table is created here and handed to the caller, and it is
      ' not disposed in this method.
      Dim strSQL As String

      Try
         ' Build SELECT statement.
         strSQL = "SELECT " & _
               "[fldBatchProductTemplateID], " & _
               "[fldBatchProductTemplateName], " & _
               "[fldBatchProductTemplateActive], " & _
               "[fldBatchProductTemplateProductCode], " & _
               "[BatchProductTemplateButtonOrder], " & _
               "[BatchProductTemplateTotal], " & _
               "[BatchProductTemplatePerKilo] " & _
            "FROM [BatchProductTemplate]"

         ' Create command.
         Using scmSelect As New SqlCommand(strSQL, scConnection)
            scmSelect.CommandTimeout = 30

            ' Create adapter.
            Using sdaAdapter As New SqlDataAdapter(scmSelect)
               GetDataTable = New clsDtBatchProductTemplate
               ' Fill table with data.
               sdaAdapter.Fill(GetDataTable)
            End Using
         End Using

      Catch best As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table """ & "BatchProductTemplate" & """: " & ex.Message, ex)
      End Try
   End Function


   ''' --- GetDataTableSort -------------------------------
   ''' <summary>
   '''    Get all rows from the table.
   ''' </summary>
   ''' <param name="scConnection">An open SqlConnection.</param>
   ''' <returns>Database data in a DataTable.</returns>
   ''' ----------------------------------------------------
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtBatchProductTemplate
      ' strOrderBy is appended as SQL text after ORDER BY, not passed as a parameter. It must
      ' be a column list valid for this table, for example "[BatchProductTemplateButtonOrder],
      ' [fldBatchProductTemplateName] DESC".
      Dim strSQL As String

      Try
         ' Build SELECT statement.
         strSQL = "SELECT " & _
               "[fldBatchProductTemplateID], " & _
               "[fldBatchProductTemplateName], " & _
               "[fldBatchProductTemplateActive], " & _
               "[fldBatchProductTemplateProductCode], " & _
               "[BatchProductTemplateButtonOrder], " & _
               "[BatchProductTemplateTotal], " & _
               "[BatchProductTemplatePerKilo] " & _
            "FROM [BatchProductTemplate] " & _
            "ORDER BY " & OrderByTerm(strOrderBy)

         ' Create command.
         Using scmSelect As New SqlCommand(strSQL, scConnection)
            scmSelect.CommandTimeout = 30

            ' Create adapter.
            Using sdaAdapter As New SqlDataAdapter(scmSelect)
               GetDataTableSort = New clsDtBatchProductTemplate
               ' Fill table with data.
               sdaAdapter.Fill(GetDataTableSort)
            End Using
         End Using

      Catch best As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table """ & "BatchProductTemplate" & """: " & ex.Message, ex)
      End Try
   End Function


   ''' --- GetDataTable -----------------------------------
   ''' <summary>
   '''    Find matching rows in the table.
   ''' </summary>
   ''' <param name="scConnection">An open SqlConnection.</param>
   ''' <param name="aspParams">Any number of SQL parameters that provide
   ''' matches for particular columns. Parameter names and column names
   ''' must match (except for the leading at-sign).</param>
   ''' <returns>Database data in a DataTable.</returns>
   ''' ----------------------------------------------------
   Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProductTemplate
      ' Exact-match filter returning all matching rows. With no parameters the result is the
      ' same as the overload that takes only a connection.
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      Try
         ' Build SQL statement using optional WHERE clauses for each parameter.
         strSQL = "SELECT " & _
               "[fldBatchProductTemplateID], " & _
               "[fldBatchProductTemplateName], " & _
               "[fldBatchProductTemplateActive], " & _
               "[fldBatchProductTemplateProductCode], " & _
               "[BatchProductTemplateButtonOrder], " & _
               "[BatchProductTemplateTotal], " & _
               "[BatchProductTemplatePerKilo] " & _
            "FROM [BatchProductTemplate]"

         ' Append WHERE clauses to the SQL statement (assuming named parameters).
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
         Next
         If (lstParams.Count > 0) Then
            strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
         End If

         ' Create command.
         Using scmSelect As New SqlCommand(strSQL, scConnection)
            scmSelect.CommandTimeout = 30
            scmSelect.Parameters.AddRange(aspParams)

            ' Create adapter.
            Using sdaAdapter As New SqlDataAdapter(scmSelect)
               GetDataTable = New clsDtBatchProductTemplate
               ' Fill table with data.
               sdaAdapter.Fill(GetDataTable)
            End Using
         End Using

      Catch best As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table """ & "BatchProductTemplate" & """: " & ex.Message, ex)
      End Try
   End Function

   ''' --- GetDataTableSort -------------------------------
   ''' <summary>
   '''    Find matching rows in the table.
   ''' </summary>
   ''' <param name="scConnection">An open SqlConnection.</param>
   ''' <param name="aspParams">Any number of SQL parameters that provide
   ''' matches for particular columns. Parameter names and column names
   ''' must match (except for the leading at-sign).</param>
   ''' <returns>Database data in a DataTable.</returns>
   ''' ----------------------------------------------------
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProductTemplate
      ' Combines the equality filters of the GetDataTable overload above with the same
      ' strOrderBy rules as the first GetDataTableSort overload.
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      Try
         ' Build SQL statement using optional WHERE clauses for each parameter.
         strSQL = "SELECT " & _
               "[fldBatchProductTemplateID], " & _
               "[fldBatchProductTemplateName], " & _
               "[fldBatchProductTemplateActive], " & _
               "[fldBatchProductTemplateProductCode], " & _
               "[BatchProductTemplateButtonOrder], " & _
               "[BatchProductTemplateTotal], " & _
               "[BatchProductTemplatePerKilo] " & _
            "FROM [BatchProductTemplate]"

         ' Append WHERE clauses to the SQL statement (assuming named parameters).
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
         Next
         If (lstParams.Count > 0) Then
            strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
         End If
         ' ORDER BY must follow the WHERE clause in SQL, so it is appended only after all
         ' conditions are in. The leading space keeps it apart from the last condition or the
         ' table name.
         strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

         ' Create command.
         Using scmSelect As New SqlCommand(strSQL, scConnection)
            scmSelect.CommandTimeout = 30
            scmSelect.Parameters.AddRange(aspParams)

            ' Create adapter.
            Using sdaAdapter As New SqlDataAdapter(scmSelect)
               GetDataTableSort = New clsDtBatchProductTemplate
               ' Fill table with data.
               sdaAdapter.Fill(GetDataTableSort)
            End Using
         End Using

      Catch best As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table """ & "BatchProductTemplate" & """: " & ex.Message, ex)
      End Try
   End Function


   ''' --- GetDataTableLike -------------------------------
   ''' <summary>
   '''    Find matching rows in the table, using LIKE rather than equality.
   ''' </summary>
   ''' <param name="scConnection">An open SqlConnection.</param>
   ''' <param name="aspParams">Any number of SQL parameters that provide
   ''' matches for particular columns. Parameter names and column names
   ''' must match (except for the leading at-sign).</param>
   ''' <returns>Database data in a DataTable.</returns>
   ''' ----------------------------------------------------
   Friend Shared Function GetDataTableLike( _
         ByVal scConnection As SqlConnection, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProductTemplate
      ' Returns every row that satisfies all conditions, with strings matched by LIKE as in
      ' GetRecordLike. The result is an empty table, not Nothing, when no row matches.
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      Try
         ' Build SQL statement using optional WHERE clauses for each parameter.
         strSQL = "SELECT " & _
               "[fldBatchProductTemplateID], " & _
               "[fldBatchProductTemplateName], " & _
               "[fldBatchProductTemplateActive], " & _
               "[fldBatchProductTemplateProductCode], " & _
               "[BatchProductTemplateButtonOrder], " & _
               "[BatchProductTemplateTotal], " & _
               "[BatchProductTemplatePerKilo] " & _
            "FROM [BatchProductTemplate]"

         ' Append WHERE clauses to the SQL statement (assuming named parameters).
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If

            If (TypeOf (spParam.Value) Is String) Then
               ' Do a LIKE against strings.
               lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
               ' Do an equality test against other data types.
               lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
         Next
         If (lstParams.Count > 0) Then
            strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
         End If

         ' Create command.
         Using scmSelect As New SqlCommand(strSQL, scConnection)
            scmSelect.CommandTimeout = 30
            scmSelect.Parameters.AddRange(aspParams)

            ' Create adapter.
            Using sdaAdapter As New SqlDataAdapter(scmSelect)
               GetDataTableLike = New clsDtBatchProductTemplate
               ' Fill table with data.
               sdaAdapter.Fill(GetDataTableLike)
            End Using
         End Using

      Catch best As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table """ & "BatchProductTemplate" & """: " & ex.Message, ex)
      End Try
   End Function

   ''' --- GetDataTableLikeSort -------------------------------
   ''' <summary>
   '''    Find matching rows in the table, using LIKE rather than equality.
   ''' </summary>
   ''' <param name="scConnection">An open SqlConnection.</param>
   ''' <param name="aspParams">Any number of SQL parameters that provide
   ''' matches for particular columns. Parameter names and column names
   ''' must match (except for the leading at-sign).</param>
   ''' <returns>Database data in a DataTable.</returns>
   ''' ----------------------------------------------------
   Friend Shared Function GetDataTableLikeSort( _
         ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
         ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProductTemplate
      ' Same filtering as GetDataTableLike, with strOrderBy appended after the WHERE clause
      ' under the same rules as the other Sort overloads.
      Dim strSQL As String
      Dim lstParams As New List(Of String)

      Try
         ' Build SQL statement using optional WHERE clauses for each parameter.
         strSQL = "SELECT " & _
               "[fldBatchProductTemplateID], " & _
               "[fldBatchProductTemplateName], " & _
               "[fldBatchProductTemplateActive], " & _
               "[fldBatchProductTemplateProductCode], " & _
               "[BatchProductTemplateButtonOrder], " & _
               "[BatchProductTemplateTotal], " & _
               "[BatchProductTemplatePerKilo] " & _
            "FROM [BatchProductTemplate]"

         ' Append WHERE clauses to the SQL statement (assuming named parameters).
         For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If

            If (TypeOf (spParam.Value) Is String) Then
               ' Do a LIKE against strings.
               lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
               ' Do an equality test against other data types.
               lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
         Next
         If (lstParams.Count > 0) Then
            strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
         End If
         strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

         ' Create command.
         Using scmSelect As New SqlCommand(strSQL, scConnection)
            scmSelect.CommandTimeout = 30
            scmSelect.Parameters.AddRange(aspParams)

            ' Create adapter.
            Using sdaAdapter As New SqlDataAdapter(scmSelect)
               GetDataTableLikeSort = New clsDtBatchProductTemplate
               ' Fill table with data.
               sdaAdapter.Fill(GetDataTableLikeSort)
            End Using
         End Using

      Catch best As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table """ & "BatchProductTemplate" & """: " & ex.Message, ex)
      End Try
   End Function


   ''' --- GetDataTable -----------------------------------
   ''' <summary>
   '''    Get one row with the given primary key.
   ''' </summary>
   ''' <param name="scConnection">An open SqlConnection.</param>
   ''' <param name="lngfldBatchProductTemplateID">Primary key value.</param>
   ''' <returns>Database data in a DataTable.</returns>
   ''' ----------------------------------------------------
   Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngfldBatchProductTemplateID As Long) As clsDtBatchProductTemplate
      ' Returns a table rather than a single row. The table is empty when no row has this ID.
      Dim strSQL As String

      Try
         ' Build SELECT statement.
         strSQL = "SELECT " & _
               "[fldBatchProductTemplateID], " & _
               "[fldBatchProductTemplateName], " & _
               "[fldBatchProductTemplateActive], " & _
               "[fldBatchProductTemplateProductCode], " & _
               "[BatchProductTemplateButtonOrder], " & _
               "[BatchProductTemplateTotal], " & _
               "[BatchProductTemplatePerKilo] " & _
            "FROM [BatchProductTemplate] " & _
            "WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

         ' Create command.
         Using scmSelect As New SqlCommand(strSQL, scConnection)
            scmSelect.CommandTimeout = 30
            scmSelect.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)

            ' Create adapter.
            Using sdaAdapter As New SqlDataAdapter(scmSelect)
               GetDataTable = New clsDtBatchProductTemplate
               ' Fill table with data.
               sdaAdapter.Fill(GetDataTable)
            End Using
         End Using

      Catch best As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table """ & "BatchProductTemplate" & """: " & ex.Message, ex)
      End Try
   End Function

   ''' --- GetDataTableSort -------------------------------
   ''' <summary>
   '''    Get one row with the given primary key.
   ''' </summary>
   ''' <param name="scConnection">An open SqlConnection.</param>
   ''' <param name="lngfldBatchProductTemplateID">Primary key value.</param>
   ''' <returns>Database data in a DataTable.</returns>
   ''' ----------------------------------------------------
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldBatchProductTemplateID As Long) As clsDtBatchProductTemplate
      ' strOrderBy follows the same rules as in the other Sort overloads. The trailing space
      ' after the WHERE condition keeps it from running into ORDER BY.
      Dim strSQL As String

      Try
         ' Build SELECT statement.
         strSQL = "SELECT " & _
               "[fldBatchProductTemplateID], " & _
               "[fldBatchProductTemplateName], " & _
               "[fldBatchProductTemplateActive], " & _
               "[fldBatchProductTemplateProductCode], " & _
               "[BatchProductTemplateButtonOrder], " & _
               "[BatchProductTemplateTotal], " & _
               "[BatchProductTemplatePerKilo] " & _
            "FROM [BatchProductTemplate] " & _
            "WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID " & _
            "ORDER BY " & OrderByTerm(strOrderBy)

         ' Create command.
         Using scmSelect As New SqlCommand(strSQL, scConnection)
            scmSelect.CommandTimeout = 30
            scmSelect.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)

            ' Create adapter.
            Using sdaAdapter As New SqlDataAdapter(scmSelect)
               GetDataTableSort = New clsDtBatchProductTemplate
               ' Fill table with data.
               sdaAdapter.Fill(GetDataTableSort)
            End Using
         End Using

      Catch best As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table """ & "BatchProductTemplate" & """: " & ex.Message, ex)
      End Try
   End Function


   ''' --- GetDataSet -------------------------------------
   ''' <summary>
   '''    Get all rows from the table.
   ''' </summary>
   ''' <param name="scConnection">An open SqlConnection.</param>
   ''' <returns>Database data in a DataSet.</returns>
   ''' ----------------------------------------------------
   Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsBatchProductTemplate
      ' Unfiltered read into the typed data set. It uses the same table name as GetRecordLike,
      ' so rows land in the same named table in both.
      Dim strSQL As String

      Try
         ' Build SELECT statement.
         strSQL = "SELECT " & _
               "[fldBatchProductTemplateID], " & _
               "[fldBatchProductTemplateName], " & _
               "[fldBatchProductTemplateActive], " & _
               "[fldBatchProductTemplateProductCode], " & _
               "[BatchProductTemplateButtonOrder], " & _
               "[BatchProductTemplateTotal], " & _
               "[BatchProductTemplatePerKilo] " & _
            "FROM [BatchProductTemplate]"

         ' Create command.
         Using scmSelect As New SqlCommand(strSQL, scConnection)
            scmSelect.CommandTimeout = 30

            ' Create adapter.
            Using sdaAdapter As New SqlDataAdapter(scmSelect)
               GetDataSet = New clsDsBatchProductTemplate
               ' Fill table with data.
               sdaAdapter.Fill(GetDataSet, "BatchProductTemplate")
            End Using
         End Using

      Catch best As System.Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table """ & "BatchProductTemplate" & """: " & ex.Message, ex)
      End Try
   End Function


#End Region

End Class
