Option Compare Binary
Option Explicit On
Option Infer Off
Option Strict On

Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpecie

#Region "METHODS"

  ''' <summary>
  ''' Create the typed dataset containing one "SpecieRow" based
  ''' on the record data provided via the specified SQL parameters.
  ''' </summary>
  ''' <returns>Will throw error upon failure.</returns>
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                       ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecie
    ' Builds a filter from the parameters and fills the "Specie" table of a new typed dataset. The
    ' name passed to Fill must match the typed dataset's table name, or Fill adds a separate
    ' untyped table instead. This overload takes no transaction. SqlClient rejects a command
    ' without a transaction on a connection whose local transaction is still pending.
    Try

      'Store SQL command statement and parameter list
      Dim strSelectCmd As String
      Dim sQualifiers As New List(Of String)
      strSelectCmd = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive]" & _
                     " FROM [Specie]"

      For Each spParam As SqlParameter In aspParams
        ' This check sits inside the Try, so the exception raised here is caught by the catch-all
        ' below. It reaches the caller wrapped in a second ApplicationException, with this one as
        ' InnerException.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          ' The parameter name minus its '@' is used as the column name, so it must spell a column
          ' exactly. For example, "@SpecieDescription" holding "Oak%" yields "[SpecieDescription]
          ' LIKE @SpecieDescription". Only a String value gets LIKE, and the caller supplies any %
          ' or _ wildcards. Without wildcards the pattern must match the whole value.
          sQualifiers.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          sQualifiers.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If sQualifiers.Count > 0 Then
        ' Qualifiers are joined with AND, so every parameter must match. Two parameters give
        ' "WHERE [SpecieCode] = @SpecieCode AND [SpecieDescription] LIKE @SpecieDescription". With
        ' no parameters there is no WHERE clause and every row comes back.
        strSelectCmd &= " WHERE " & Join(sQualifiers.ToArray, " AND ")
      End If

      'Create the select command and set its parameters
      Using cmdSelect As SqlCommand = New SqlCommand(strSelectCmd, scConnection)
        ' Fifteen seconds, half the SqlCommand default of thirty. A slower query ends in a
        ' timeout, which the catch-all wraps.
        cmdSelect.CommandTimeout = 15
        ' The parameter objects attached here are the ones named in the WHERE text, so the names
        ' in the SQL and in the collection always agree. ADO.NET refuses a SqlParameter that
        ' already belongs to another command's collection, so give each call its own parameter
        ' objects.
        cmdSelect.Parameters.AddRange(aspParams)

        'Create SQL data adapter to contain select command
        Using adtSpecie As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

          'Create the typed datatset
          Dim dsSpecie As New clsRalbetoDsSpecie

          'Fill the typed dataset
          adtSpecie.Fill(dsSpecie, "Specie")

          'Return the typed dataset
          Return dsSpecie
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw  'This catch block will prevent the 'catch all' below from
      'trapping 'thread abort' errors thrown when ending the thread.

    Catch ex As Exception
      ' Callers always receive an ApplicationException, except for a thread abort. The database
      ' error is kept as InnerException, and its message is appended to this one.
      Throw New ApplicationException("clsRalbetoDbSpecie.GetRecord: Error retrieving data from table ""Specie"": " & ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' Return the data row (unpopulated if no records found in database)
  ''' </summary>
  ''' <returns>Will throw error upon failure.</returns>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDbSpecie.clsRalbetoDrSpecie
    ' Stays Nothing when the query returns no rows, so callers must test for Nothing before using
    ' the row.
    GetDataRow = Nothing
    Try
      'Store SQL command statement
      Dim strSelectCmd As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive]" & _
                   " FROM [Specie]"

      'Create the select command 
      Using cmdSelect As SqlCommand = New SqlCommand(strSelectCmd, scConnection, stTransaction)
        ' Fill opens a closed connection and closes it again afterwards; an open connection is
        ' left open. A transaction passed here must belong to scConnection. Pass Nothing only when
        ' no local transaction is pending on it.
        cmdSelect.CommandTimeout = 15

        'Create SQL data adapter to contain select command
        Using adtSpecie As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
          Using tblSpecie As New clsRalbetoDtSpecie

            'Fill the typed data table
            adtSpecie.Fill(tblSpecie)

            'Return the (populated) row
            If tblSpecie.Rows.Count > 0 Then
              ' Without an ORDER BY, SQL Server does not promise which row comes first. On this
              ' unfiltered read the returned row can be any row of the table.
              GetDataRow = CType(tblSpecie.Rows(0), clsRalbetoDbSpecie.clsRalbetoDrSpecie)
            End If

          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw  'This catch block will prevent the 'catch all' below from
      'trapping 'thread abort' errors thrown when ending the thread.

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecie.GetDataRow: Error retrieving data from table ""Specie"": " & ex.Message, ex)

    End Try
  End Function

  ''' <summary>
  ''' Return the data row for this particular record's (populated) row or
  ''' row data (unpopulated if no records found in database)
  ''' </summary>
  ''' <returns>Will throw error upon failure.</returns>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpecie.clsRalbetoDrSpecie
    ' Same as the unfiltered overload, but every parameter is an exact "=" match whatever its
    ' type. String values are compared as-is, not as patterns, so "%" is an ordinary character
    ' here.
    GetDataRow = Nothing
    Try
      'Store SQL command statement and parameter list
      Dim strSelectCmd As String
      strSelectCmd = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive]" & _
        " FROM [Specie]"

      Dim sQualifiers As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' For example, "@SpecieCode" becomes "[SpecieCode] = @SpecieCode".
        sQualifiers.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If sQualifiers.Count > 0 Then
        strSelectCmd &= " WHERE " & Join(sQualifiers.ToArray, " AND ")
      End If

      'Create the select command and set its parameters
      Using cmdSelect As SqlCommand = New SqlCommand(strSelectCmd, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 15
        cmdSelect.Parameters.AddRange(aspParams)

        'Create SQL data adapter to contain select command
        Using adtSpecie As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
          Using tblSpecie As New clsRalbetoDtSpecie

            'Fill the typed data table
            adtSpecie.Fill(tblSpecie)

            'Return the (populated) row
            If tblSpecie.Rows.Count > 0 Then
              ' When several rows match, only the first is returned and the rest are dropped.
              GetDataRow = CType(tblSpecie.Rows(0), clsRalbetoDbSpecie.clsRalbetoDrSpecie)
            End If

          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw  'This catch block will prevent the 'catch all' below from
      'trapping 'thread abort' errors thrown when ending the thread.

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecie.GetDataRow: Error retrieving data from table ""Specie"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Return the data row for this particular record's (populated) row or
  ''' row data (unpopulated if no records found in database)
  ''' </summary>
  ''' <returns>Will throw error upon failure.</returns>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                   ByVal stTransaction As SqlTransaction, _
                                   ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpecie.clsRalbetoDrSpecie
    ' Pattern-matching counterpart of the parameter overload of GetDataRow. A String pattern such
    ' as "A%" can match many rows, of which only the first is returned.
    GetDataRowLike = Nothing
    Try
      'Store SQL command statement and parameter list
      Dim strSelectCmd As String
      strSelectCmd = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive]" & _
        " FROM [Specie]"

      Dim sQualifiers As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Same LIKE-or-equals rule as GetRecordLike: String values become patterns, all other
        ' values exact matches.
        If TypeOf spParam.Value Is String Then
          sQualifiers.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          sQualifiers.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If sQualifiers.Count > 0 Then
        strSelectCmd &= " WHERE " & Join(sQualifiers.ToArray, " AND ")
      End If

      'Create the select command and set its parameters
      Using cmdSelect As SqlCommand = New SqlCommand(strSelectCmd, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 15
        cmdSelect.Parameters.AddRange(aspParams)

        'Create SQL data adapter to contain select command
        Using adtSpecie As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
          Using tblSpecie As New clsRalbetoDtSpecie

            'Fill the typed data table
            adtSpecie.Fill(tblSpecie)

            'Return the (populated) row
            If tblSpecie.Rows.Count > 0 Then
              GetDataRowLike = CType(tblSpecie.Rows(0), clsRalbetoDbSpecie.clsRalbetoDrSpecie)
            End If

          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw  'This catch block will prevent the 'catch all' below from
      'trapping 'thread abort' errors thrown when ending the thread.

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecie.GetDataRow: Error retrieving data from table ""Specie"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Return the data row for this particular record's (populated) row or
  ''' row data (unpopulated if no records found in database)
  ''' </summary>
  ''' <returns>Will throw error upon failure.</returns>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal shtSpecieCode As Int16) As clsRalbetoDbSpecie.clsRalbetoDrSpecie
    ' Looks up one species code; the result is Nothing when no row has that code.
    GetDataRow = Nothing
    Try
      'Store SQL command statement
      Dim strSelectCmd As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive]" & _
          " FROM [Specie]" & _
          " WHERE [SpecieCode] = @SpecieCode"

      'Create the select command 
      Using cmdSelect As SqlCommand = New SqlCommand(strSelectCmd, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 15
        ' AddWithValue infers the SQL type from the Int16 argument, which maps to smallint.
        cmdSelect.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)

        'Create SQL data adapter to contain select command
        Using adtSpecie As SqlDataAdapter = New SqlDataAdapter(cmdSelect)
          Using tblSpecie As New clsRalbetoDtSpecie

            'Fill the typed data table
            adtSpecie.Fill(tblSpecie)

            'Return the (populated) row
            If tblSpecie.Rows.Count > 0 Then
              GetDataRow = CType(tblSpecie.Rows(0), clsRalbetoDbSpecie.clsRalbetoDrSpecie)
            End If

          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw  'This catch block will prevent the 'catch all' below from
      'trapping 'thread abort' errors thrown when ending the thread.

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecie.GetDataRow: Error retrieving data from table ""Specie"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Return the data table containing all database rows
  ''' (empty or unpopulated table if no records found in database)
  ''' </summary>
  ''' <returns>Will throw error upon failure.</returns>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDbSpecie.clsRalbetoDtSpecie
    ' The unfiltered read returns a new table even when the database table is empty. Callers get
    ' zero rows rather than Nothing.
    GetDataTable = Nothing
    Try
      'Store SQL command statement
      Dim strSelectCmd As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive]" & _
          " FROM [Specie]"

      'Create the select command 
      Using cmdSelect As SqlCommand = New SqlCommand(strSelectCmd, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 15

        'Create SQL data adapter to contain select command
        Using adtSpecie As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

          'Fill the typed data table
          Dim tblSpecie As New clsRalbetoDtSpecie
          ' Fill appends to the table; a new table is created per call, so rows never carry over
          ' from an earlier call.
          adtSpecie.Fill(tblSpecie)

          'Return the (populated) table
          Return tblSpecie
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw  'This catch block will prevent the 'catch all' below from
      'trapping 'thread abort' errors thrown when ending the thread.

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Return the data table containing all database rows ordered by the specified sort
  ''' (empty or unpopulated table if no records found in database)
  ''' </summary>
  ''' <returns>Will throw error upon failure.</returns>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDbSpecie.clsRalbetoDtSpecie
    ' Whole table, sorted by the caller's ORDER BY text.
    GetDataTableSort = Nothing
    Try
      'Store SQL command statement
      Dim strSelectCmd As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive]" & _
          " FROM [Specie]" & _
          " ORDER BY " & OrderByTerm(strOrderBy)

      'Create the select command 
      Using cmdSelect As SqlCommand = New SqlCommand(strSelectCmd, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 15

        'Create SQL data adapter to contain select command
        Using adtSpecie As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

          'Fill the typed data table
          Dim tblSpecie As New clsRalbetoDtSpecie
          adtSpecie.Fill(tblSpecie)

          'Return the (populated) table
          Return tblSpecie
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw  'This catch block will prevent the 'catch all' below from
      'trapping 'thread abort' errors thrown when ending the thread.

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Return the data table containing database rows matching the specified fields
  ''' (empty or unpopulated table if no records found in database)
  ''' </summary>
  ''' <returns>Will throw error upon failure.</returns>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpecie.clsRalbetoDtSpecie
    ' Exact-match filter in which every parameter uses "=". With an empty parameter list this
    ' returns every row, like the unfiltered overload.
    GetDataTable = Nothing
    Try
      'Store SQL command statement and parameter list
      Dim strSelectCmd As String
      strSelectCmd = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
      Dim sQualifiers As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Column name comes from the parameter name, as in the other filtered overloads.
        sQualifiers.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If sQualifiers.Count > 0 Then
        strSelectCmd &= " WHERE " & Join(sQualifiers.ToArray, " AND ")
      End If

      'Create the select command and set its parameters
      Using cmdSelect As SqlCommand = New SqlCommand(strSelectCmd, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 15
        cmdSelect.Parameters.AddRange(aspParams)

        'Create SQL data adapter to contain select command
        Using adtSpecie As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

          'Fill the typed data table
          Dim tblSpecie As New clsRalbetoDtSpecie
          adtSpecie.Fill(tblSpecie)

          'Return the (populated) table
          Return tblSpecie
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw  'This catch block will prevent the 'catch all' below from
      'trapping 'thread abort' errors thrown when ending the thread.

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Return the data table containing database rows matching the specified fields
  ''' ordered by the specified sort
  ''' (empty or unpopulated table if no records found in database)
  ''' </summary>
  ''' <returns>Will throw error upon failure.</returns>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                      ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpecie.clsRalbetoDtSpecie
    ' Exact-match filter plus caller's sort. Both parts are optional in effect: no parameters
    ' means no WHERE clause, but strOrderBy must still hold valid sort text.
    GetDataTableSort = Nothing
    Try
      'Store SQL command statement and parameter list
      Dim strSelectCmd As String
      strSelectCmd = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
      Dim sQualifiers As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        sQualifiers.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If sQualifiers.Count > 0 Then
        strSelectCmd &= " WHERE " & Join(sQualifiers.ToArray, " AND ")
      End If
      ' ORDER BY must follow the WHERE clause in SQL, so this append has to stay after the
      ' qualifier loop.
      strSelectCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

      'Create the select command and set its parameters
      Using cmdSelect As SqlCommand = New SqlCommand(strSelectCmd, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 15
        cmdSelect.Parameters.AddRange(aspParams)

        'Create SQL data adapter to contain select command
        Using adtSpecie As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

          'Fill the typed data table
          Dim tblSpecie As New clsRalbetoDtSpecie
          adtSpecie.Fill(tblSpecie)

          'Return the (populated) table
          Return tblSpecie
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw  'This catch block will prevent the 'catch all' below from
      'trapping 'thread abort' errors thrown when ending the thread.

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Return the data table containing database rows like the specified fields
  ''' (empty or unpopulated table if no records found in database)
  ''' </summary>
  ''' <returns>Will throw error upon failure.</returns>
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpecie.clsRalbetoDtSpecie
    ' Returns every row that matches, unlike GetDataRowLike, which keeps only the first.
    GetDataTableLike = Nothing
    Try
      'Store SQL command statement and parameter list
      Dim strSelectCmd As String
      strSelectCmd = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
      Dim sQualifiers As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Same LIKE-or-equals rule as GetRecordLike: String values are patterns, all others are
        ' compared with "=".
        If TypeOf spParam.Value Is String Then
          sQualifiers.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          sQualifiers.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If sQualifiers.Count > 0 Then
        strSelectCmd &= " WHERE " & Join(sQualifiers.ToArray, " AND ")
      End If

      'Create the select command and set its parameters
      Using cmdSelect As SqlCommand = New SqlCommand(strSelectCmd, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 15
        cmdSelect.Parameters.AddRange(aspParams)

        'Create SQL data adapter to contain select command
        Using adtSpecie As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

          'Fill the typed data table
          Dim tblSpecie As New clsRalbetoDtSpecie
          adtSpecie.Fill(tblSpecie)

          'Return the (populated) table
          Return tblSpecie
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw  'This catch block will prevent the 'catch all' below from
      'trapping 'thread abort' errors thrown when ending the thread.

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Return the data table containing database rows like the specified fields
  ''' ordered by the specified sort
  ''' (empty or unpopulated table if no records found in database)
  ''' </summary>
  ''' <returns>Will throw error upon failure.</returns>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                    ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpecie.clsRalbetoDtSpecie
    ' Pattern filter followed by the caller's sort. Both the patterns and the sort text go
    ' straight into the command, in that order.
    GetDataTableLikeSort = Nothing
    Try
      'Store SQL command statement and parameter list
      Dim strSelectCmd As String
      strSelectCmd = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
      Dim sQualifiers As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          sQualifiers.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          sQualifiers.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If sQualifiers.Count > 0 Then
        strSelectCmd &= " WHERE " & Join(sQualifiers.ToArray, " AND ")
      End If
      ' Must come after the WHERE clause for the statement to be valid SQL.
      strSelectCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

      'Create the select command and set its parameters
      Using cmdSelect As SqlCommand = New SqlCommand(strSelectCmd, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 15
        cmdSelect.Parameters.AddRange(aspParams)

        'Create SQL data adapter to contain select command
        Using adtSpecie As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

          'Fill the typed data table
          Dim tblSpecie As New clsRalbetoDtSpecie
          adtSpecie.Fill(tblSpecie)

          'Return the (populated) table
          Return tblSpecie
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw  'This catch block will prevent the 'catch all' below from
      'trapping 'thread abort' errors thrown when ending the thread.

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Return the data table containing database rows matching the specified fields
  ''' (empty or unpopulated table if no records found in database)
  ''' </summary>
  ''' <returns>Will throw error upon failure.</returns>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal shtSpecieCode As Int16) As clsRalbetoDbSpecie.clsRalbetoDtSpecie
    ' Returns every row with the given code, possibly none. The table is empty rather than Nothing
    ' when the code does not exist.
    GetDataTable = Nothing
    Try
      'Store SQL command statement
      Dim strSelectCmd As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive]" & _
          " FROM [Specie]" & _
          " WHERE [SpecieCode] = @SpecieCode"

      'Create the select command 
      Using cmdSelect As SqlCommand = New SqlCommand(strSelectCmd, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 15
        ' The Int16 argument becomes a smallint parameter.
        cmdSelect.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)

        'Create SQL data adapter to contain select command
        Using adtSpecie As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

          'Fill the typed data table
          Dim tblSpecie As New clsRalbetoDtSpecie
          adtSpecie.Fill(tblSpecie)

          'Return the (populated) table
          Return tblSpecie
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw  'This catch block will prevent the 'catch all' below from
      'trapping 'thread abort' errors thrown when ending the thread.

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Return the data table containing database rows matching the specified fields
  ''' ordered by the specified sort
  ''' (empty or unpopulated table if no records found in database)
  ''' </summary>
  ''' <returns>Will throw error upon failure.</returns>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                      ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal shtSpecieCode As Int16) As clsRalbetoDbSpecie.clsRalbetoDtSpecie
    ' Single-code filter with a caller-supplied sort. The sort text follows the fixed WHERE
    ' clause.
    GetDataTableSort = Nothing
    Try
      'Store SQL command statement
      Dim strSelectCmd As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive]" & _
          " FROM [Specie]" & _
          " WHERE [SpecieCode] = @SpecieCode" & _
          " ORDER BY " & OrderByTerm(strOrderBy)

      'Create the select command 
      Using cmdSelect As SqlCommand = New SqlCommand(strSelectCmd, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 15
        cmdSelect.Parameters.AddWithValue("@SpecieCode", shtSpecieCode)

        'Create SQL data adapter to contain select command
        Using adtSpecie As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

          'Fill the typed data table
          Dim tblSpecie As New clsRalbetoDtSpecie
          adtSpecie.Fill(tblSpecie)

          'Return the (populated) table
          Return tblSpecie
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw  'This catch block will prevent the 'catch all' below from
      'trapping 'thread abort' errors thrown when ending the thread.

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecie.GetDataTable: Error retrieving data from table ""Specie"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Return the typed dataset containing the specified table
  ''' (table may be empty or unpopulated if no records found in database)
  ''' </summary>
  ''' <returns>Will throw error upon failure.</returns>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction) As clsRalbetoDsSpecie
    ' Unfiltered read into the typed dataset. Fill targets the dataset's "Specie" table by name,
    ' so that name must stay in step with the typed dataset.
    GetDataSet = Nothing
    Try
      'Store SQL command statement
      Dim strSelectCmd As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive]" & _
          " FROM [Specie]"

      'Create the select command 
      Using cmdSelect As SqlCommand = New SqlCommand(strSelectCmd, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 15

        'Create SQL data adapter to contain select command
        Using adtSpecie As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

          'Create the typed datatset
          Dim dsSpecie As New clsRalbetoDsSpecie

          'Fill the typed dataset
          adtSpecie.Fill(dsSpecie, "Specie")

          'Return the typed dataset
          Return dsSpecie
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw  'This catch block will prevent the 'catch all' below from
      'trapping 'thread abort' errors thrown when ending the thread.

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Return the typed dataset containing the specified table, ordered by the specified sort
  ''' (table may be empty or unpopulated if no records found in database)
  ''' </summary>
  ''' <returns>Will throw error upon failure.</returns>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction) As clsRalbetoDsSpecie
    ' Unfiltered typed-dataset read sorted by strOrderBy, which is appended unchanged after ORDER
    ' BY.
    GetDataSetSort = Nothing
    Try
      'Store SQL command statement
      Dim strSelectCmd As String = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive]" & _
          " FROM [Specie]" & _
          " ORDER BY " & OrderByTerm(strOrderBy)

      'Create the select command 
      Using cmdSelect As SqlCommand = New SqlCommand(strSelectCmd, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 15

        'Create SQL data adapter to contain select command
        Using adtSpecie As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

          'Create the typed datatset
          Dim dsSpecie As New clsRalbetoDsSpecie

          'Fill the typed dataset
          adtSpecie.Fill(dsSpecie, "Specie")

          'Return the typed dataset
          Return dsSpecie
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw  'This catch block will prevent the 'catch all' below from
      'trapping 'thread abort' errors thrown when ending the thread.

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Return the typed dataset containing the specified table
  ''' (table may be empty or unpopulated if no records found in database)
  ''' </summary>
  ''' <returns>Will throw error upon failure.</returns>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecie
    ' Exact-match counterpart of GetRecordLike, with a transaction. Every parameter uses "=", and
    ' no parameters means every row.
    GetDataSet = Nothing
    Try
      'Store SQL command statement and parameter list
      Dim strSelectCmd As String
      strSelectCmd = "SELECT [SpecieCode], [SpecieDescription], [SpecieActive] FROM [Specie]"
      Dim sQualifiers As New List(Of String)
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The name without '@' must equal a column of [Specie], or SQL Server reports an invalid
        ' column name, which is wrapped as below.
        sQualifiers.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If sQualifiers.Count > 0 Then
        strSelectCmd &= " WHERE " & Join(sQualifiers.ToArray, " AND ")
      End If

      'Create the select command and set its parameters
      Using cmdSelect As SqlCommand = New SqlCommand(strSelectCmd, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 15
        cmdSelect.Parameters.AddRange(aspParams)

        'Create SQL data adapter to contain select command
        Using adtSpecie As SqlDataAdapter = New SqlDataAdapter(cmdSelect)

          'Create the typed datatset
          Dim dsSpecie As New clsRalbetoDsSpecie

          'Fill the typed dataset
          adtSpecie.Fill(dsSpecie, "Specie")

          'Return the typed dataset
          Return dsSpecie
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw  'This catch block will prevent the 'catch all' below from
      'trapping 'thread abort' errors thrown when ending the thread.

    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSpecie.GetDataSet: Error retrieving data from table ""Specie"": " & ex.Message, ex)
    End Try
  End Function

#End Region

End Class
